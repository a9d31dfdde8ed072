' Runs the backup, restore and delete work on SQL Server. It reads, wipes and reloads the
' login-user table, and it keeps backup history rows together with their per-subsystem rows. It
' takes copy-only disk backups, drops databases, checks the catalog for databases, tables and
' columns, and copies table data with parameterized INSERTs or the bcp utility. Most methods build
' SQL text and pass it, with a ParameterCollection and a DataSet factory delegate, to the
' inherited ExecSelect, ExecInsert, ExecDelete or ExecUpdate. They use the overload that takes an
' explicit connection and transaction when the caller supplies one. Most catch blocks write the
' exception through the shared error-log DAC and then rethrow it.
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Data

Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Library
<Framework.Library.Attribute.ClassVersion("11.9.1")>
Partial Public Class CmmDataBaseBackupRestoreDeleteDac
    Inherits DacBase

    ''' <summary>
    ''' One error-log DAC instance shared by the catch blocks of this class. Each failure is
    ''' recorded here with an empty extra message before the exception is rethrown, so the caller
    ''' still sees it.
    ''' </summary>
    Private InstCmmErrLogDac As New CmmErrLogDac

    ''' <summary>
    ''' ƒƒOƒCƒ“ƒ†[ƒUƒe[ƒuƒ‹‚Ì”õ‡Ù‚ª‹L˜^‚³‚ê‚Ä‚¢‚é‚©‚ðŒŸõ‚·‚é
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgCnn"></param>
    ''' <remarks>
    ''' <para>Históiìƒoƒbƒ`‚Å—p‚¢‚éB<br/>
    ''' Históiì‹@”\‚Í–¢ì‚è</hidden>
    ''' </para>
    ''' </remarks>
    Public Function GetLoginUserAllData(
                ByVal ArgUserContext As UserContextData _
                , Optional ByVal con As SqlClient.SqlConnection = Nothing _
                , Optional ByVal trans As SqlClient.SqlTransaction = Nothing _
                , Optional ByVal DataVersion As Integer = 0) As CmmDataBaseBackupRestoreDeleteData
        ' The query has no parameters, so this collection stays empty. It is still passed because
        ' the ExecSelect overloads require one.
        Dim InstPrms As New ParameterCollection
        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData

        ' Reads every column and every row of T_FwkLoginUser with no filter, so the result holds
        ' the whole login-user table.
        Dim sql As String = "Select * From " & " T_FwkLoginUser "

        Try
            ' Without a connection the base class's own connection is used. With one, the read
            ' runs on the caller's connection and transaction, so it can see rows that transaction
            ' has already changed.
            If con Is Nothing Then
                ' SetLoginUserDS supplies an empty DataSet with a table named T_FwkLoginUser, and
                ' the base method fills it. The filled set is stored in LoginUserDS of the
                ' returned container.
                RtnData.LoginUserDS = ExecSelect(sql, InstPrms, AddressOf SetLoginUserDS, DataVersion)
            Else
                RtnData.LoginUserDS = ExecSelect(con, trans, sql, InstPrms, AddressOf SetLoginUserDS, DataVersion)
            End If
        Catch ex As Exception
            ' The exception is logged and then thrown again, so callers must handle it. On success
            ' the container is returned with only LoginUserDS set.
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
        Return RtnData
    End Function

    ''' <summary>
    ''' ƒƒOƒCƒ“ƒ†[ƒUƒe[ƒuƒ‹‚Ì”õ‡Ù‚ª‹L˜^‚³‚ê‚Ä‚¢‚é‚©‚ðŒŸõ‚·‚é
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgCnn"></param>
    ''' <remarks>
    ''' <para>Históiìƒoƒbƒ`‚Å—p‚¢‚éB<br/>
    ''' Históiì‹@”\‚Í–¢ì‚è</hidden>
    ''' </para>
    ''' </remarks>
    Public Function DeleteLoginUserAllData(
                    ByVal ArgUserContext As UserContextData _
                    , Optional ByVal con As SqlClient.SqlConnection = Nothing _
                    , Optional ByVal trans As SqlClient.SqlTransaction = Nothing _
                    , Optional ByVal DataVersion As Integer = 0)
        Dim InstPrms As New ParameterCollection
        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData

        ' No WHERE clause, so every row of T_FwkLoginUser is removed. Run it inside the caller's
        ' transaction if InsertLoginUser is to reload the table atomically afterwards.
        Dim sql As String = "DELETE From " & "T_FwkLoginUser "

        Try
            ' The same connection choice as the read: the base connection when none is passed,
            ' otherwise the caller's connection and transaction.
            If con Is Nothing Then
                ExecDelete(sql, InstPrms, DataVersion)
            Else
                ExecDelete(con, trans, sql, InstPrms, DataVersion)
            End If
        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' T_FwkLoginUser‚Ì”õ‡Ù“o˜^
    ''' </summary>
    ''' <returns>“o˜^œO</returns>
    ''' <remarks>
    ''' <para>Históiìƒoƒbƒ`‚Å—p‚¢‚éB<br/>
    ''' Históiì‹@”\‚Í–¢ì‚è</hidden>
    ''' </para>
    ''' </remarks>
    Public Function InsertLoginUser( _
                ByVal ArgUserContext As UserContextData _
                , ByVal ArgFwkLoginUserDT As DataTable _
                , Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing _
                , Optional ByVal ArgSqltrans As SqlClient.SqlTransaction = Nothing _
                , Optional ByVal ArgDataVersion As Integer = 0 _
                                                    ) As Integer

        Dim i As Integer
        Dim InsertField As String
        Dim InsertFields As String
        Dim InsertValus As String
        Dim InstPrms As ParameterCollection
        Dim InsSql As String
        ' Select() with no filter returns the table's current rows, that is, rows not marked
        ' deleted, in table order. Each of them becomes one INSERT.
        Dim FwkLoginUserDR() As DataRow = ArgFwkLoginUserDT.Select()
        Dim InsCount As Integer = 0


        Try

            ' Builds and runs one INSERT per source row. The column list comes from the DataTable
            ' schema, so it is the same for every row, but it is rebuilt on each pass.
            For k As Integer = 0 To FwkLoginUserDR.Length - 1

                ' The text and parameters are reset for every row, so values from the previous row
                ' never leak into the next statement.
                InsertFields = ""
                InsertValus = ""
                InstPrms = Nothing
                InstPrms = New ParameterCollection()
                For i = 0 To ArgFwkLoginUserDT.Columns.Count - 1

                    ' A column whose trimmed, upper-cased name is ROWVERSION is left out of the
                    ' column list, the VALUES list and the parameters. Every other column is
                    ' copied by name.
                    InsertField = ArgFwkLoginUserDT.Columns(i).ColumnName

                    '**************************************************
                    '* Rowversion‚Í“o˜^‚µ‚È‚¢(ŽÀ‘•‹@”\‚ªéŠE‚Å‚«‚È‚¢)
                    '* LastUpdateUserID‚Í“o˜^‚·‚×‚«‚©Œ¾–óŒó•â
                    '**************************************************
                    If Trim(UCase(InsertField)) = "ROWVERSION" Then
                        ' Rowversion‚Í“o˜^‚µ‚È‚¢
                    Else
                        If Trim(InsertFields) = "" Then
                            ' The first kept column opens the list with "(", and later ones are
                            ' appended after a comma. The closing parenthesis is added when the
                            ' statement is assembled.
                            InsertFields = "(" & InsertField
                        Else
                            InsertFields = InsertFields & "," & InsertField
                        End If

                        If Trim(InsertValus) = "" Then
                            ' The VALUES list mirrors the column list, with a parameter named @
                            ' plus the column name in the same position.
                            InsertValus = " VALUES(@" & InsertField
                        Else
                            InsertValus = InsertValus & ",@" & InsertField
                        End If
                        ' The parameter value is read from the current row by column name, so
                        ' source columns must match target columns one for one.
                        InstPrms.Add("@" & InsertField, FwkLoginUserDR(k)(InsertField))
                    End If
                Next

                ' Example: columns UserID, RowVersion and Name give "INSERT INTO
                ' T_FwkLoginUser(UserID,Name) VALUES(@UserID,@Name)". RowVersion is dropped and
                ' there is no space before the opening parenthesis.
                InsSql = "INSERT INTO T_FwkLoginUser" _
                            & InsertFields & ")" _
                            & InsertValus & ")"

                If ArgSqlCon Is Nothing Then
                    ' InsCount adds up the counts that ExecInsert returns. The data version passed
                    ' here is 0 in both branches.
                    InsCount += ExecInsert(InsSql, InstPrms, 0)
                Else
                    InsCount += ExecInsert(ArgSqlCon, ArgSqltrans, InsSql, InstPrms, 0)
                End If
            Next

            ' When the source table has no rows the loop never runs and 0 is returned.
            Return InsCount

        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' ƒf[ƒ^ƒxü
    ''' </summary>
    ''' <returns>void</returns>
    ''' <remarks>
    ''' <para>Históiìƒoƒbƒ`‚Å—p‚¢‚éB<br/>
    ''' Históiì‹@”\‚Í–¢ì‚è</hidden>
    ''' </para>
    ''' </remarks>
    Public Function DBBackup( _
                ByVal ArgSqlCon As SqlClient.SqlConnection _
                , ByVal ArgDBName As String _
                , ByVal ArgSakiPath As String) _
                As Object

        Dim CommandText As String
        ' The backup set name is read from the InstallVersion setting under Cmm. A missing setting
        ' becomes an empty string, so the @name parameter never receives Nothing.
        Dim dbBackupName As String = Framework.Library.RegUtil.GetSettingString("Cmm", "InstallInfo\InstallVersion")
        If dbBackupName Is Nothing Then
            dbBackupName = String.Empty
        End If

        ' When the target file already exists, INIT overwrites the backup sets in it instead of
        ' appending. Both branches use COPY_ONLY, which takes a backup without changing the
        ' database's regular backup sequence.
        If System.IO.File.Exists(ArgSakiPath) = True Then
            ' The database name is placed in the text as given, while single quotes in the path
            ' are doubled to keep it inside the literal. Example: path D:\a'b.bak becomes
            ' 'D:\a''b.bak'.
            CommandText = "BACKUP DATABASE " & ArgDBName _
                  & " TO DISK = '" & Replace(ArgSakiPath, "'", "''") & "' WITH COPY_ONLY , INIT "
            CommandText &= " , name = @name "
        Else
            CommandText = "BACKUP DATABASE " & ArgDBName _
                  & " TO DISK = '" & Replace(ArgSakiPath, "'", "''") & "'"
            CommandText &= " WITH COPY_ONLY ,name = @name "
        End If

        Try
            ' Opens the caller's connection, so it must be closed on entry, because
            ' SqlConnection.Open throws on an already open connection. It is closed again on both
            ' the success and the failure path.
            ArgSqlCon.Open()

            Dim SqlCmd As SqlClient.SqlCommand
            SqlCmd = ArgSqlCon.CreateCommand()
            SqlCmd.CommandType = CommandType.Text
            ' The timeout comes from the server configuration entry Pap05DB, which lets a long
            ' backup outlive the default command timeout.
            SqlCmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")
            SqlCmd.CommandText = CommandText
            ' The backup name is sent as a VarChar parameter, not inlined into the text. BACKUP
            ' DATABASE accepts a variable for the name option.
            SqlCmd.Parameters.Add("@name", SqlDbType.VarChar)
            SqlCmd.Parameters("@name").Value = dbBackupName
            ' The method never assigns a return value, so callers receive Nothing on success.
            ' Failure shows up only as the rethrown exception.
            SqlCmd.ExecuteNonQuery()
            ArgSqlCon.Close()
        Catch ex As Exception
            ArgSqlCon.Close()
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' ƒTƒuƒVƒXƒeƒ€DB‚Ì‘¶Ý‚ðŒŸõ‚·‚é
    ''' </summary>
    ''' <param name="ArgDBName">ŒŸõ‚·‚éDB–¼</param>
    ''' <param name="ArgSqlCon"></param>
    ''' <param name="Argtrans"></param>
    ''' <remarks></remarks>
    Public Function TempDBDelete( _
               ByVal ArgSqlCon As SqlClient.SqlConnection _
               , ByVal ArgDelDBName As String _
               ) As Boolean
        Dim CommandText As String
        Dim sCmd As SqlClient.SqlCommand
        ' IsExistDataBase is called without a connection, so the lookup uses the base default
        ' connection. If the database is not listed nothing runs and the function returns its
        ' default value, False.
        If IsExistDataBase(ArgDelDBName) = True Then
            Try
                ' As in DBBackup, the connection must be closed on entry. Each step opens it and
                ' closes it again.
                ArgSqlCon.Open()
                sCmd = ArgSqlCon.CreateCommand()
                sCmd.CommandType = CommandType.Text
                sCmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")
                ' SINGLE_USER WITH ROLLBACK IMMEDIATE rolls back and disconnects other sessions on
                ' that database, so the following DROP is not refused because the database is in
                ' use.
                CommandText = "ALTER DATABASE  " & ArgDelDBName & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE"
                sCmd.CommandText = CommandText
                sCmd.ExecuteNonQuery()
                ArgSqlCon.Close()
                ArgSqlCon.Open()

                ' A new command object is created on the reopened connection for the DROP
                ' statement, with the same timeout.
                sCmd = ArgSqlCon.CreateCommand()
                sCmd.CommandType = CommandType.Text
                sCmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")
                CommandText = "DROP DATABASE " & ArgDelDBName
                sCmd.CommandText = CommandText
                sCmd.ExecuteNonQuery()
                ArgSqlCon.Close()
                ' True is set only after both the single-user switch and the drop have succeeded.
                TempDBDelete = True

            Catch ex As Exception
                ' The connection is closed before logging, so a failure in either statement does
                ' not leave it open for the caller.
                ArgSqlCon.Close()
                InstCmmErrLogDac.WriteErrLog(ex, "")
                Throw ex
            End Try
        End If
    End Function

    ''' <summary>
    ''' Builds a SQL-authentication connection string for the named database. The server, user id
    ''' and encoded password come from the DataBase\Pap05DB settings, and the password bytes are
    ''' decoded through FileEncoder. Example: server S, database X and user U give
    ''' "Server=S;Database=X;password=&lt;decoded&gt;;user id=U".
    ''' </summary>
    Private Function SetConnectionString(ByVal ArgDBName As String) As String
        '╠═┴øüBü@
        '' äÂé╠DBĖ▀Šų▓Üé­é╚é®é┴éĮé╠é┼ÅŪéź▓Üé­─§Æ▐
        Dim KanreiCnctStr As String
        Dim strServer As String
        Dim strIDKanrei As String
        Dim strPasswordKanrei As String
        strServer = RegUtil.GetSettingString("Server", "DataBase\Pap05DB")
        strIDKanrei = RegUtil.GetSettingString("UserID", "DataBase\Pap05DB")
        strPasswordKanrei = FileEncoder.DecodeString(RegUtil.GetSettingBytes("Password", "DataBase\Pap05DB"), "YOUR_DECODE_KEY")


        KanreiCnctStr = "Server=" & strServer _
            & ";Database=" & ArgDBName _
            & ";password=" & strPasswordKanrei _
            & ";user id=" & strIDKanrei

        Return KanreiCnctStr

    End Function

    ''' <summary>
    ''' PAP05TEMPDBî•ñ‚ðŽæ“¾
    ''' </summary>
    ''' <param name="ArgJimushoID"></param>
    ''' <param name="ArgSqlCon"></param>
    ''' <param name="ArgSqlTrans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTempDBKomonsakiInfo(ByVal ArgJimushoID As String _
            , ByVal ArgSqlCon As SqlClient.SqlConnection _
            , Optional ByVal ArgSqlTrans As System.Data.SqlClient.SqlTransaction = Nothing _
            , Optional ByVal DataVersion As Integer = 0) As CmmDataBaseBackupRestoreDeleteData

        ' Returns one office's rows from M_CmmKomonsakiInfo in KomonsakiInfoDS. A connection must
        ' be supplied, because there is no fallback to the base connection here.
        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData
        Dim InstPrms As New ParameterCollection

        Dim sql As String = "SELECT *" _
            & " FROM M_CmmKomonsakiInfo " _
            & " WHERE JimushoID = @JimushoID "

        ' The office id is bound as a parameter. If nothing matches, the returned DataSet holds an
        ' empty table rather than Nothing.
        InstPrms.Add("@JimushoID", ArgJimushoID)

        Try
            RtnData.KomonsakiInfoDS = ExecSelect(ArgSqlCon, ArgSqlTrans, sql, InstPrms, AddressOf SetKomonsakiInfoDS, DataVersion)
        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try

        Return RtnData
    End Function

    ''' <summary>
    ''' PAP05TEMPDBî•ñ‚ðŽæ“¾
    ''' </summary>
    ''' <param name="ArgJimushoID"></param>
    ''' <param name="ArgSqlCon"></param>
    ''' <param name="ArgSqlTrans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTempDBKomonsakiShori(ByVal ArgJimushoID As String _
            , ByVal ArgSqlCon As SqlClient.SqlConnection _
            , Optional ByVal ArgSqlTrans As System.Data.SqlClient.SqlTransaction = Nothing _
            , Optional ByVal DataVersion As Integer = 0) As CmmDataBaseBackupRestoreDeleteData

        ' Same pattern as GetTempDBKomonsakiInfo, but for M_CmmKomonsakiShoriKbn, with the result
        ' stored in KomonsakiShoriDS.
        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData
        Dim InstPrms As New ParameterCollection

        '║¼ÅĪéåě▀ā“Üé­ÅŚŚØé╠éĖé┼
        Dim sql As String = "SELECT *" _
            & " FROM M_CmmKomonsakiShoriKbn" _
            & " WHERE JimushoID = @JimushoID "

        ' The rows are filtered only by JimushoID, so every processing-category row of that office
        ' is returned.
        InstPrms.Add("@JimushoID", ArgJimushoID)

        Try
            RtnData.KomonsakiShoriDS = ExecSelect(ArgSqlCon, ArgSqlTrans, sql, InstPrms, AddressOf SetKomonsakiShoriDS, DataVersion)
        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try

        Return RtnData
    End Function


    ''' <summary>
    ''' PAP05TEMPDBî•ñ‚ðŽæ“¾
    ''' </summary>
    ''' <param name="ArgSqlCon"></param>
    ''' <param name="ArgSqlTrans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTempDBDataList( _
              ByVal ArgSqlCon As SqlClient.SqlConnection _
              , Optional ByVal ArgSqlTrans As System.Data.SqlClient.SqlTransaction = Nothing _
              , Optional ByVal DataVersion As Integer = 0) As CmmDataBaseBackupRestoreDeleteData

        ' Reads all of M_FwkDataList with no filter into DataListDS, on the supplied connection.
        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData
        Dim InstPrms As New ParameterCollection

        Dim sql As String = "SELECT *" _
            & " FROM M_FwkDataList "

        Try
            RtnData.DataListDS = ExecSelect(ArgSqlCon, ArgSqlTrans, sql, InstPrms, AddressOf SetDataListDS, DataVersion)
        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try

        Return RtnData
    End Function


    ''' <summary>
    ''' ”õ‡Ù—š—ð‚ÌŒŸõ
    ''' </summary>
    ''' <param name="ArgSqlTrans"></param>
    ''' <param name="ArgDataVersion"></param>
    ''' <returns>‚h‚c”Õ</returns>
    ''' <remarks></remarks>
    Public Function SelectDBDataHistory(
    Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing _
     , Optional ByVal ArgDataVersion As Integer = 0) _
     As CmmDataBaseBackupRestoreDeleteData

        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData
        Dim sql As String = ""
        Dim prms As New ParameterCollection
        Dim InstData As CmmDataBaseBackupRestoreDeleteData
        Dim sqlcon As New System.Data.SqlClient.SqlConnection
        Try
            ' The locally constructed connection is replaced by one created from the Pap05DB
            ' configuration. Only this one is opened and used.
            sqlcon = Connection.Create("Pap05DB")
            sqlcon.Open()
            ' After opening, the connection switches to PAP05LOGDB, so the history table is read
            ' there whatever initial catalog the configuration names.
            sqlcon.ChangeDatabase("PAP05LOGDB")
            sql = "SELECT * FROM T_CmmBackupDataHistory"
            ' The optional transaction is passed along with this freshly created connection.
            ' GetDHDataSet supplies a table named T_CmmBackupDataHistory for the result.
            RtnData.DataHistoryDS = ExecSelect(sqlcon, ArgSqlTrans, sql, prms, AddressOf GetDHDataSet, ArgDataVersion)
            InstData = RtnData
        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        Finally
            If sqlcon IsNot Nothing Then
                sqlcon.Dispose()
            End If
        End Try
        ' InstData is assigned only after the select succeeds. A failure leaves the method by the
        ' rethrow instead.
        Return InstData
    End Function

    ''' <summary>
    ''' ”õ‡Ù—š—ððBœO
    ''' </summary>
    ''' <param name="ArgSqlTrans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteDBDataHistory(
            ByVal ArgSqlCon As SqlClient.SqlConnection _
            , ByVal ArgSqlTrans As SqlClient.SqlTransaction _
            , Optional ByVal ArgDataVersion As Integer = 0)
        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData
        Dim sql As String = ""
        Dim prms As New ParameterCollection
        Dim sqlcon As New System.Data.SqlClient.SqlConnection
        Dim dr() As DataRow
        Dim i As Integer
        Try
            ' Selects every history row that shares the smallest BRUpdate value. That can be more
            ' than one row when several rows hold the same oldest timestamp.
            sql = "SELECT * FROM T_CmmBackupDataHistory " _
           & " WHERE BRUpdate = (SELECT Min(BRUpdate) FROM T_CmmBackupDataHistory)"
            ' The oldest rows are read before deleting them so that their JimushoID and
            ' DataHistoryID are still at hand to remove the matching subsystem rows.
            dr = ExecSelect(ArgSqlCon, ArgSqlTrans, sql, prms, AddressOf GetDHDataSet, ArgDataVersion).Tables(0).Select()

            ' Uses the same MIN(BRUpdate) subquery on the same connection and transaction, so it
            ' removes the rows just read. On an empty table MIN is NULL, nothing matches, and
            ' nothing is deleted.
            sql = "DELETE  FROM T_CmmBackupDataHistory " _
             & " WHERE BRUpdate = (SELECT Min(BRUpdate) FROM T_CmmBackupDataHistory)"
            ExecDelete(ArgSqlCon, ArgSqlTrans, sql, prms, ArgDataVersion)
            ' Subsystem history rows are keyed by office and history id, so the loop removes them
            ' for each parent row taken out above.
            sql = "DELETE FROM T_CmmBackupSubSystemDataHistory " _
           & " WHERE JimushoID = @JimushoID AND DatahistoryID = @DataHistoryID"

            For i = 0 To dr.Length - 1
                ' prms was empty for the parent delete and is reused here. It is cleared on each
                ' pass so each child delete carries exactly its own two values. Example: two
                ' oldest rows run this delete twice.
                prms.Clear()
                prms.Add("@JimushoID", dr(i)("JimushoID"))
                prms.Add("@DataHistoryID", dr(i)("DataHistoryID"))
                ExecDelete(ArgSqlCon, ArgSqlTrans, sql, prms, ArgDataVersion)
            Next
        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Históiƒ}ƒXƒ^‚É“o˜^
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgDHDS"></param>
    ''' <param name="ArgSqlCon"></param>
    ''' <param name="ArgSqlTrans"></param>
    ''' <param name="ArgDataVersion"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InsertDBDataHistory( _
                      ByVal ArgUserContext As UserContextData _
                      , ByVal ArgDHDS As DataSet _
                      , ByVal ArgSqlCon As SqlClient.SqlConnection _
                      , ByVal ArgSqlTrans As SqlClient.SqlTransaction _
                      , Optional ByVal ArgDataVersion As Integer = 0)

        Dim i As Integer
        Dim InsertField As String
        Dim InsertFields As String = ""
        Dim InsertValus As String = ""
        Dim InstPrms As ParameterCollection
        Dim InstPrms1 As ParameterCollection
        Dim InsSql As String = ""
        Dim DHDR() As DataRow
        Dim SubSaibanLogic As FwkSaibanLogic
        SubSaibanLogic = New FwkSaibanLogic
        Dim DataHistoryIDValue As Integer
        Dim SQL As String = ""
        Try
            ' Source rows are sorted by BRUpdate ascending, so new history ids are requested in
            ' date order. The row's own DataHistoryID value is never written.
            DHDR = ArgDHDS.Tables(0).Select("", "BRUpdate ASC")

            For k As Integer = 0 To DHDR.Length - 1

                ' Asks FwkSaibanLogic for a new number under the key BackupDataHistory. One number
                ' is drawn for each source row and used for both the parent row and the child row.
                DataHistoryIDValue = SubSaibanLogic.GetLogNumber(ArgUserContext, "BackupDataHistory")
                InsertFields = ""
                InsertValus = ""
                ' A fresh collection for each row keeps the parameters of earlier rows out of this
                ' INSERT. InstPrms1 is renewed the same way for the child row.
                InstPrms = Nothing
                InstPrms = New ParameterCollection

                InstPrms1 = Nothing
                InstPrms1 = New ParameterCollection

                For i = 0 To ArgDHDS.Tables(0).Columns.Count - 1

                    ' Column handling matches InsertLoginUser: ROWVERSION in any letter case is
                    ' skipped, and every other column goes into both lists.
                    InsertField = ArgDHDS.Tables(0).Columns(i).ColumnName
                    '**************************************************
                    '* UpdateDateTime‚Í“o˜^‚·‚×‚«‚©Œ¾–óŒó•â
                    '**************************************************
                    If Trim(UCase(InsertField)) = "ROWVERSION" Then
                        ' Rowversion‚Í“o˜^‚µ‚È‚¢
                    Else

                        If Trim(InsertFields) = "" Then
                            InsertFields = "(" & InsertField
                        Else
                            InsertFields = InsertFields & "," & InsertField
                        End If

                        If Trim(InsertValus) = "" Then
                            InsertValus = "VALUES(@" & InsertField
                        Else
                            InsertValus = InsertValus & ",@" & InsertField
                        End If


                        'ID‚ªŽ©“®”Ô‚Å‚È¢ê‡‚ÌŽæ“¾‚·‚é…’l‚Í‚±‚±‚Å“ü‚ê“®“I‚ÉƒL[ƒSƒU‚Å‚Ö

                        Select Case Trim(UCase(InsertField))
                            ' DataHistoryID gets the newly drawn number, so restored history never
                            ' keeps its original id.
                            Case "DATAHISTORYID"
                                ' DataHistoryID‚ðŽ©“®”Ô‚Å
                                InstPrms.Add("@" & InsertField, DataHistoryIDValue)
                            ' LastUpdateTime is stamped with the local time of this run instead of
                            ' the value copied from the source row.
                            Case "LASTUPDATETIME"
                                ' À·³ÊÄÞÚ×²Ý“ú•t
                                InstPrms.Add("@" & InsertField, Now)
                            Case Else
                                ' All remaining columns are copied unchanged from the sorted
                                ' source row.
                                InstPrms.Add("@" & InsertField, DHDR(k)(InsertField))
                        End Select
                    End If
                Next

                ' Example: columns JimushoID, DataHistoryID and BRUpdate give "INSERT INTO
                ' T_CmmBackupDataHistory(JimushoID,DataHistoryID,BRUpdate)
                ' VALUES(@JimushoID,@DataHistoryID,@BRUpdate)".
                InsSql = "INSERT INTO T_CmmBackupDataHistory" _
                            & InsertFields & ") " _
                            & InsertValus & ")"
                ExecInsert(ArgSqlCon, ArgSqlTrans, InsSql, InstPrms, ArgDataVersion)

                ' =====================================================
                ' ŒöÒ•Ê “ú•t—š—ð¬•ª‚ÌŒöíX‚É“o˜^‚·‚é
                ' =====================================================
                SQL = "INSERT INTO T_CmmBackupSubSystemDataHistory"
                ' Each parent row gets exactly one subsystem row with a fixed column list, linked
                ' by the same JimushoID and DataHistoryID.
                SQL = SQL & "(JimushoID,DataHistoryID,SubSystemDataHistoryID,LastUpdateUserID,LastUpdateTime)"
                SQL = SQL & " VALUES(@JimushoID,@DataHistoryID,@SubSystemDataHistoryID,@LastUpdateUserID,@LastUpdateTime)"
                ' JimushoID is read from the source row, so the source table must have that
                ' column. Otherwise the DataRow indexer throws.
                InstPrms1.Add("@JimushoID", DHDR(k)("JimushoID"))
                InstPrms1.Add("@DataHistoryID", DataHistoryIDValue)
                ' The subsystem id is drawn from a separate numbering key, BackupSubDataHistory,
                ' and the user id comes from the caller's context.
                InstPrms1.Add("@SubSystemDataHistoryID", SubSaibanLogic.GetLogNumber(ArgUserContext, "BackupSubDataHistory"))
                InstPrms1.Add("@LastUpdateUserID", ArgUserContext.User.UserID)
                InstPrms1.Add("@LastUpdateTime", Now)

                ExecInsert(ArgSqlCon, ArgSqlTrans, SQL, InstPrms1, ArgDataVersion)
                ' Cleared after use, although a new collection is created at the top of the next
                ' pass anyway.
                InstPrms1.Clear()
            Next
        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Each Set…DS and Get…DataSet helper returns a new DataSet holding one empty, named table.
    ''' They are passed as delegates to ExecSelect, which fills that table with the query result.
    ''' </summary>
    Private Function SetLoginUserDS() As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        ds.Tables.Add("T_FwkLoginUser")
        Return ds
    End Function

    Private Function SetKomonsakiInfoDS() As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        ds.Tables.Add("M_CmmKomonsakiInfo")
        Return ds
    End Function

    Private Function SetKomonsakiShoriDS() As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        ds.Tables.Add("M_CmmKomonsakiShoriKbn")
        Return ds
    End Function

    Private Function SetDataListDS() As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        ds.Tables.Add("M_FwkDataList")
        Return ds
    End Function

    ''' <summary>
    ''' Holds the sp_columns result for IsExistField, where each row describes one column and
    ''' COLUMN_NAME carries its name.
    ''' </summary>
    Private Function GetFieldDataSet() As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        ds.Tables.Add("IsExistField")
        Return ds
    End Function
    ''' <summary>
    ''' Shared by sp_databases, sp_tables and several plain SELECTs. Every caller reads Tables(0),
    ''' so the table name IsExistDB is only a label.
    ''' </summary>
    Private Function GetDBDataSet() As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        ds.Tables.Add("IsExistDB")
        Return ds
    End Function
    ''' <summary>
    ''' Used both to read history rows and to capture the oldest rows before they are deleted.
    ''' </summary>
    Private Function GetDHDataSet() As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        ds.Tables.Add("T_CmmBackupDataHistory")
        Return ds
    End Function

    ''' <summary>
    ''' Receives the rows read by GetTempDBRestoreData for any source table, under the fixed name
    ''' RestoreTable.
    ''' </summary>
    Private Function SetRestoreDataDS() As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        ds.Tables.Add("RestoreTable")
        Return ds
    End Function

    ''' <summary>
    ''' Ї¬ÍŃ—lŹŹ’f[“@ ”ųéŹŗ”“Ģ«ÜŲÄ
    ''' </summary>
    ''' <param name="ArgTableName"></param>
    ''' <param name="ArgJimushoID"></param>
    ''' <param name="ArgNaibuID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsExistField(ByVal ArgTableName As String _
                               , ByVal FieldName As String _
                               , Optional ByVal ArgSqlcon As SqlClient.SqlConnection = Nothing _
                               , Optional ByVal Argtrans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim RtnData As DataSet
        Dim SQL As String

        Try
            ' sp_columns lists the columns of the named table. The table name is appended to the
            ' text as given.
            SQL = "SP_COLUMNS " & ArgTableName

            ' The caller's connection is used only when both the connection and the transaction
            ' are given. With either one missing, the base default connection is used. Both
            ' operands are plain null checks, so evaluating both is harmless.
            If Not ArgSqlcon Is Nothing And Not Argtrans Is Nothing Then
                RtnData = ExecSelect(ArgSqlcon, Argtrans, SQL, _
                                    New ParameterCollection, AddressOf GetFieldDataSet, 0)
            Else
                RtnData = ExecSelect(SQL, _
                                    New ParameterCollection, AddressOf GetFieldDataSet, 0)
            End If
            ' DataTable.Select compares strings case-insensitively by default, so FieldName
            ' "JimushoID" also matches a column listed as jimushoid. The result is True when at
            ' least one row matches.
            Return (RtnData.Tables(0).Select("COLUMN_NAME = '" & FieldName & "'").Length > 0)

        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try

    End Function
    Public Function IsExistDataBase(ByVal ArgDBName As String _
                                , Optional ByVal ArgSqlcon As SqlClient.SqlConnection = Nothing _
                                , Optional ByVal Argtrans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim RtnData As DataSet
        Dim SQL As String

        Try
            ' sp_databases lists the databases on the server, one row each, with the name in
            ' DATABASE_NAME.
            SQL = "sp_databases "

            If Not ArgSqlcon Is Nothing And Not Argtrans Is Nothing Then
                RtnData = ExecSelect(ArgSqlcon, Argtrans, SQL, New ParameterCollection, AddressOf GetDBDataSet, 0)
            Else
                RtnData = ExecSelect(SQL, New ParameterCollection, AddressOf GetDBDataSet, 0)
            End If

            ' Example: with ArgDBName "TempA", True only if a row has DATABASE_NAME equal to
            ' TempA, ignoring letter case.
            Return (RtnData.Tables(0).Select("DATABASE_NAME = '" & ArgDBName & "'").Length > 0)

        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
    End Function
    Public Function IsExistTable(ByVal ArgTableName As String _
                                , Optional ByVal ArgSqlcon As SqlClient.SqlConnection = Nothing _
                                , Optional ByVal Argtrans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim RtnData As DataSet
        Dim SQL As String

        Try
            ' sp_tables lists the tables and views visible in the connection's current database.
            ' The match below ignores the owner, so a table name under any schema counts.
            SQL = "sp_tables "

            If Not ArgSqlcon Is Nothing And Not Argtrans Is Nothing Then
                RtnData = ExecSelect(ArgSqlcon, Argtrans, SQL, New ParameterCollection, AddressOf GetDBDataSet, 0)
            Else
                RtnData = ExecSelect(SQL, New ParameterCollection, AddressOf GetDBDataSet, 0)
            End If

            Return (RtnData.Tables(0).Select("TABLE_NAME = '" & ArgTableName & "'").Length > 0)

        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the raw sp_tables result in IsExistDBDS so the caller can inspect all tables at
    ''' once. The caller's connection is required.
    ''' </summary>
    Public Function GetDBTableList(ByVal ArgSqlcon As SqlClient.SqlConnection, Optional ByVal Argtrans As SqlClient.SqlTransaction = Nothing) As CmmDataBaseBackupRestoreDeleteData
        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData
        Dim SQL As String

        Try
            SQL = "sp_tables "
            RtnData.IsExistDBDS = ExecSelect(ArgSqlcon, Argtrans, SQL, New ParameterCollection, AddressOf GetDBDataSet, 0)
            Return RtnData
        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' PAP05TEMPDBî•ñ‚ðŽæ“¾
    ''' </summary>
    ''' <param name="ArgSqlCon"></param>
    ''' <param name="ArgSqlTrans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTempDBRestoreData(ByVal ArgTableName As String _
                    , ByVal ArgSqlCon As SqlClient.SqlConnection _
                    , ByVal ArgJimushoID As String _
                    , ByVal ArgNaibuID() As String _
                    , Optional ByVal ArgSqlTrans As System.Data.SqlClient.SqlTransaction = Nothing _
                    , Optional ByVal ArgDataVersion As Integer = 0) As CmmDataBaseBackupRestoreDeleteData

        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData
        Dim SQL As String = ""
        Dim WhereSql As String = ""
        Dim NaibuWhere As String = ""
        Dim InstPrms As New ParameterCollection
        Dim i As Integer

        Try
            '≈ŠÝé╠ÜĀé░ÅŪéŲĢį┐­ÅŪé­Ä’ÅoĢ²Švé╔øüÄ’ÅoÅ­Ś±é­╗ń╠▐éĄé▄é╗éßé”
            If Trim(ArgJimushoID) <> "" Then
                ' IsExistField receives a connection but a Nothing transaction. Because it needs
                ' both to use the given connection, the column check runs on the base default
                ' connection.
                If Not ArgNaibuID Is Nothing OrElse IsExistField(ArgTableName, "JimushoID", ArgSqlCon, Nothing) Then
                    WhereSql = " JimushoID = @JimushoID "
                    InstPrms.Add("@JimushoID", ArgJimushoID)
                End If
            End If
            ' Each NaibuID gets its own numbered parameter. The first one opens "NaibuID IN(",
            ' preceded by AND only when a JimushoID condition already exists.
            If Not ArgNaibuID Is Nothing Then
                For i = 0 To ArgNaibuID.Length - 1
                    If Trim(NaibuWhere) = "" Then
                        If Trim(WhereSql) = "" Then
                            NaibuWhere = " NaibuID IN(@NaibuID" & CStr(i)
                        Else
                            NaibuWhere = " AND NaibuID IN(@NaibuID" & CStr(i)

                        End If

                    Else
                        NaibuWhere = NaibuWhere & ",@NaibuID" & CStr(i)
                    End If
                    InstPrms.Add("@NaibuID" & CStr(i), ArgNaibuID(i))
                Next
                ' Example: JimushoID J1 and NaibuIDs {A,B} give "SELECT * FROM T WHERE  JimushoID
                ' = @JimushoID  AND NaibuID IN(@NaibuID0,@NaibuID1)".
                NaibuWhere = NaibuWhere & ")"
            End If

            SQL = "SELECT *" _
             & " FROM " & ArgTableName

            ' With no filter at all, the whole source table is read.
            If Trim(WhereSql) <> "" Or Trim(NaibuWhere) <> "" Then
                SQL = SQL & " WHERE " & WhereSql & NaibuWhere
            End If

            ' The rows are returned in RestoreDataDS under the table name RestoreTable, not the
            ' source table's name.
            RtnData.RestoreDataDS = ExecSelect(ArgSqlCon, ArgSqlTrans, SQL, InstPrms, AddressOf SetRestoreDataDS, ArgDataVersion)

        Catch ex As Exception
            RtnData.RestoreDataDS = Nothing
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try

        Return RtnData
    End Function
    Public Sub InsertDBData(ByVal ArgDataSet As DataSet _
                        , ByVal ArgTableName As String _
                        , ByVal ArgSqlCon As SqlClient.SqlConnection _
                        , Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing _
                        , Optional ByVal ArgDataVersion As Integer = 0)

        Dim i As Integer
        Dim j As Integer
        Dim InsertField As String
        Dim InsertValus() As String
        Dim InstPrms() As ParameterCollection
        Dim InsSql As String = ""
        Dim DeleteJimushoID As String = ""
        Dim BackupDR() As DataRow
        Dim DeleteFlg As Boolean
        Dim DeleteNaibuID() As String = Nothing
        Dim DNaibuIDCount As Integer = 0
        Dim SQLAdapt As New System.Data.SqlClient.SqlDataAdapter
        Dim fieldcount As String = ""

        Try
            'ƒfü[ƒ^‚ð“o˜^‚·‚é‚½‚ßÕ°Üé‚Ćū“fü
            BackupDR = ArgDataSet.Tables(0).Select()

            ' An empty source table ends the method before anything is deleted, so the existing
            ' target rows stay untouched.
            If BackupDR.Length = 0 Then
                Exit Sub
            End If
            ' These hold the delete keys gathered from the rows. DeleteJimushoID keeps only the
            ' last row's value, and DeleteNaibuID collects each distinct NaibuID.
            DeleteJimushoID = ""
            DeleteNaibuID = Nothing
            DNaibuIDCount = 0
            fieldcount = ""
            '’l‚ĚØļ°Ģ¹Ø‚æŻ±€‚ÉžßĒŲń@•û«ő’ź‚ÖĘ┬”

            For i = 0 To ArgDataSet.Tables(0).Columns.Count - 1
                ' The column list is built once for all rows and skips ROWVERSION, the same way
                ' the VALUES lists do, so the column and parameter positions line up.
                InsertField = ArgDataSet.Tables(0).Columns(i).ColumnName
                If Trim(UCase(InsertField)) = "ROWVERSION" Then
                    ' Rowversion‚Í“o˜^‚µ‚È‚¢
                Else
                    If Trim(fieldcount) = "" Then
                        fieldcount = "(" & InsertField
                    Else
                        fieldcount = fieldcount & "," & InsertField
                    End If
                End If
            Next

            ' The arrays grow by one slot for each row. Parameter names carry the row index, for
            ' example @NaibuID0 for row 0 and @NaibuID1 for row 1, and each row has its own
            ' collection.
            For j = 0 To BackupDR.Length - 1
                ReDim Preserve InsertValus(j)
                ReDim Preserve InstPrms(j)

                InsertValus(j) = ""
                InstPrms(j) = Nothing
                InstPrms(j) = New ParameterCollection
                For i = 0 To ArgDataSet.Tables(0).Columns.Count - 1

                    InsertField = ArgDataSet.Tables(0).Columns(i).ColumnName

                    '**************************************************
                    '* Rowversion‚Í“o˜^‚µ‚È‚¢(ŽÀ‘•‹@”\‚ªéŠE‚Å‚«‚È‚¢)
                    '* LastUpdateUserID‚Í“o˜^‚·‚×‚«‚©Œ¾–óŒó•â
                    '**************************************************
                    If Trim(UCase(InsertField)) = "ROWVERSION" Then
                        ' Rowversion‚Í“o˜^‚µ‚È‚¢
                    Else

                        If Trim(InsertValus(j)) = "" Then
                            InsertValus(j) = " VALUES(@" & InsertField & CStr(j)
                        Else
                            InsertValus(j) = InsertValus(j) & ",@" & InsertField & CStr(j)
                        End If

                        Select Case Trim(UCase(InsertField))
                            ' NaibuID values are gathered without duplicates for the delete.
                            ' Example: rows with 5, 5, 7 give {"5","7"}, because the second 5
                            ' matches at k=0 and 7 is added only after the last entry fails to
                            ' match.
                            Case "NAIBUID"
                                '‚±‚±‚Ĺ݂“à•”ID‚ŞŻļŻ‚µ‚Ä‚é‚ž‚ľ‚ŞDeleteNaibuID‚É“o˜^
                                '‚·‚é“à•”ID‚Ş“o˜^‚ł܂čςłȢ‚Ć‚«‚Ě‚Ý“o˜^‚̀”Ŕ»’čŚ‹‰ĘˆÚŚŻFlgđ
                                If DeleteNaibuID Is Nothing Then
                                    DeleteFlg = True
                                Else
                                    For k As Integer = 0 To DeleteNaibuID.Length - 1
                                        ' The stored string is compared with the row's value
                                        ' through VB equality, so a numeric NaibuID compares by
                                        ' value after conversion.
                                        If DeleteNaibuID(k) = BackupDR(j)(InsertField) Then
                                            DeleteFlg = False
                                            Exit For
                                        Else
                                            If k = DeleteNaibuID.Length - 1 Then
                                                DeleteFlg = True
                                            End If
                                        End If
                                    Next
                                End If

                                If DeleteFlg = True Then
                                    ReDim Preserve DeleteNaibuID(DNaibuIDCount)
                                    DeleteNaibuID(DNaibuIDCount) = CStr(BackupDR(j)(InsertField))
                                    DNaibuIDCount = DNaibuIDCount + 1
                                End If

                                InstPrms(j).Add("@" & InsertField & CStr(j), BackupDR(j)(InsertField))
                            ' Each row overwrites DeleteJimushoID, so the delete filter covers one
                            ' JimushoID, the one in the last row.
                            Case "JIMUSHOID"
                                DeleteJimushoID = CStr(BackupDR(j)(InsertField))
                                InstPrms(j).Add("@" & InsertField & CStr(j), BackupDR(j)(InsertField))

                            Case "LASTUPDATETIME"
                                ' LastUpdateTime is replaced with the current local time for each
                                ' row rather than copied from the backup.
                                InstPrms(j).Add("@" & InsertField & CStr(j), Now)
                            Case Else
                                InstPrms(j).Add("@" & InsertField & CStr(j), BackupDR(j)(InsertField))
                        End Select


                    End If
                Next
            Next

            ' ================================================
            ' ‘ÎÛƒŒƒR[ƒh‚đę‚É‚·‚×‚Ķíœ‚·‚é
            ' ================================================
            DeleteDBData(ArgTableName, DeleteJimushoID, DeleteNaibuID, ArgSqlCon, ArgSqlTrans, ArgDataVersion)

            ' The DeleteDBData call runs first on the same connection and transaction, so rows
            ' with the gathered keys are replaced rather than duplicated. If the source has
            ' neither JimushoID nor NaibuID columns, that call deletes every row of the target
            ' table.
            For j = 0 To InsertValus.Length - 1
                InsSql = "INSERT INTO " & ArgTableName _
                            & fieldcount & ")" _
                            & InsertValus(j) & ")"

                ' Each row is inserted by its own statement through ExecUpdate with that row's
                ' parameter collection.
                ExecUpdate(ArgSqlCon, ArgSqlTrans, InsSql, InstPrms(j), ArgDataVersion)
            Next

            Exit Sub

        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try

    End Sub

    Public Sub DeleteDBData(ByVal ArgTableName As String _
                        , ByVal ArgJimushoID As String _
                        , ByVal ArgNaibuID() As String _
                        , ByVal ArgSqlCon As SqlClient.SqlConnection _
                        , Optional ByVal ArgSqlTrans As System.Data.SqlClient.SqlTransaction = Nothing _
                        , Optional ByVal ArgDataVersion As Integer = 0)

        Dim RtnData As New CmmDataBaseBackupRestoreDeleteData
        Dim SQL As String = ""
        Dim WhereJimushoID As String = ""
        Dim WhereNaibuID As String = ""
        Dim InstPrms As New ParameterCollection
        Dim i As Integer


        Try
            ' Builds the same WHERE shape as GetTempDBRestoreData but without any column check. A
            ' non-blank JimushoID is always used as a filter.
            If Trim(ArgJimushoID) <> "" Then
                WhereJimushoID = " JimushoID = @JimushoID "
                InstPrms.Add("@JimushoID", ArgJimushoID)
            End If
            ' Example: JimushoID J1 and NaibuIDs {"5","7"} give "DELETE FROM T WHERE  JimushoID =
            ' @JimushoID  AND NaibuID IN(@NaibuID0,@NaibuID1)".
            If Not ArgNaibuID Is Nothing Then
                For i = 0 To ArgNaibuID.Length - 1
                    If Trim(WhereNaibuID) = "" Then
                        If Trim(WhereJimushoID) = "" Then
                            WhereNaibuID = " NaibuID IN(@NaibuID" & CStr(i)
                        Else
                            WhereNaibuID = " AND NaibuID IN(@NaibuID" & CStr(i)

                        End If

                    Else
                        WhereNaibuID = WhereNaibuID & ",@NaibuID" & CStr(i)
                    End If
                    InstPrms.Add("@NaibuID" & CStr(i), ArgNaibuID(i))
                Next
                WhereNaibuID = WhereNaibuID & ")"
            End If

            SQL = "DELETE FROM " & ArgTableName

            ' With a blank JimushoID and no NaibuID array there is no WHERE clause, and every row
            ' of the table is deleted.
            If Trim(WhereJimushoID) <> "" Or Trim(WhereNaibuID) <> "" Then
                SQL = SQL & " WHERE " & WhereJimushoID & WhereNaibuID
            End If

            ExecDelete(ArgSqlCon, ArgSqlTrans, SQL, InstPrms, ArgDataVersion)

        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' PAP05TEMPDBî•ñ‚đbcp—p Ż­Äp›×ŁŁź°¶ąÝź°ÄŻü
    ''' </summary>
    ''' <param name="ArgExpFile"></param>
    ''' <param name="ArgSqlCon"></param>
    ''' <param name="ArgSqlTrans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Sub TempDBCsvExport(ByVal ArgDBName As String _
          , ByVal ArgTableName As String _
          , ByVal ArgExpFile As String _
          , Optional ByVal ArgJimushoID As String = "" _
          , Optional ByVal ArgNaibuID() As String = Nothing)
        '●ž░ž–ū§
        Dim cnstrSplit As String()


        Dim pwd As String = ""
        Dim uid As String = ""
        Dim svrname As String = ""
        ' When the running executable has a particular file name (compared in upper case),
        ' credentials come from the configured Pap05DB connection string. Otherwise they come from
        ' the registry settings, with the password decoded through FileEncoder.
        If System.IO.Path.GetFileName(System.Environment.GetCommandLineArgs()(0)).ToUpper() = "EPAPCLOUD.EXE" Then
            Dim ConnectionString As String = ServerConfiguration.Instance.ConnectionString("Pap05DB")
            ' Fields are taken by position, which assumes the order Server;Database;password;user
            ' id. Example: "Server=S;Database=D;password=P;user id=U" gives svrname S, pwd P and
            ' uid U.
            cnstrSplit = ConnectionString.Split(";"c)
            uid = cnstrSplit(3).Replace("user id=", "")
            pwd = cnstrSplit(2).Replace("password=", "")
            svrname = cnstrSplit(0).Replace("Server=", "")
        Else

            uid = RegUtil.GetSettingString("UserID", "\DataBase\Pap05DB")
            pwd = FileEncoder.DecodeString(RegUtil.GetSettingBytes("Password", "\DataBase\Pap05DB"), "YOUR_DECODE_KEY")
            svrname = RegUtil.GetSettingString("Server", "\DataBase\Pap05DB")
        End If


        '*Ģžąžž™®ž≤
        Dim myProcess As New System.Diagnostics.Process()
        Try

            Dim qz_String As String
            qz_String = ""
            If Trim(ArgJimushoID) <> "" Then
                ' The column check uses the base default connection. bcp receives the query as
                ' plain text, so values are inlined as quoted literals with single quotes doubled.
                If IsExistField(ArgTableName, "JimushoID", Nothing, Nothing) Then
                    qz_String = " WHERE JimushoID = '" & ArgJimushoID.Replace("'", "''") & "' "
                End If
            End If
            If Not ArgNaibuID Is Nothing Then
                ' An empty NaibuID array adds no clause, unlike in DeleteDBData. Each value
                ' becomes a quoted literal separated by commas.
                If ArgNaibuID.Length > 0 Then
                    If Trim(qz_String) = "" Then
                        qz_String = " WHERE NaibuID IN ("
                    Else
                        qz_String = qz_String & " AND NaibuID IN ("
                    End If
                    For i As Integer = 0 To ArgNaibuID.Length - 1
                        If i = 0 Then
                            qz_String = qz_String & "'" & CStr(ArgNaibuID(i)).Replace("'", "''") & "'"
                        Else
                            qz_String = qz_String & "," & "'" & CStr(ArgNaibuID(i)).Replace("'", "''") & "'"
                        End If
                    Next
                    qz_String = qz_String & ") "
                End If
            End If

            ' The database and table names are bracket-quoted, and ".." resolves the table in the
            ' default schema of the database it names.
            qz_String = "SELECT * FROM " & QuoteSqlIdentifier(ArgDBName) & ".." & QuoteSqlIdentifier(ArgTableName) & qz_String

            ' Example: query Q and file F give "Q" queryout "F" -S "S" -U "U" -P "P" -n. Here -n
            ' makes bcp write native-format data.
            qz_String = QuoteProcessArgument(qz_String) & " queryout " & QuoteProcessArgument(ArgExpFile)
            qz_String = qz_String & " -S " & QuoteProcessArgument(svrname) _
                        & " -U " & QuoteProcessArgument(uid) _
           & " -P " & QuoteProcessArgument(pwd) & " -n"
            '''' “ü—ÍƒfƒBƒŒƒNƒgƒŠÝźžÓ°øą®³Ó¼Ž(ƒŒƒVĒüғƒO‘ÎĘ)

            With myProcess.StartInfo
                ' UseShellExecute False starts bcp directly as a process, and CreateNoWindow
                ' together with the hidden style keeps a console window from appearing.
                .WindowStyle = ProcessWindowStyle.Hidden
                .FileName = "bcp"
                .Arguments = qz_String
                ' ØöÙSHELLÓ¨ĮßĄ
                .UseShellExecute = False
                ' ŲØöÙąÝÄđŹßÝę
                .CreateNoWindow = True
            End With
            ' After starting, the code waits 10 ms and then polls every 10 ms until bcp exits.
            ' There is no upper time limit, so the caller blocks for as long as bcp runs.
            myProcess.Start()
            '±ŽŻŃđ”Ø±Š³ÓŗÝŠĮ___
            myProcess.WaitForExit(10)
            While myProcess.HasExited = False
                System.Threading.Thread.Sleep(10)
            End While
            ' A non-zero bcp exit code becomes an ApplicationException. The catch block logs it
            ' and rethrows, so a failed export is not silent.
            If myProcess.ExitCode <> 0 Then
                Throw New ApplicationException("bcp exited with code " & CStr(myProcess.ExitCode))
            End If


        Catch ex As Exception
            InstCmmErrLogDac.WriteErrLog(ex, "")
            Throw ex
        Finally
            ' =================================================
            ' ‚·‚×‚Ä‚̊‚ˆŗѕ¹ÂÝź°ž›×¼®Ä¤ž²ÝÄžģüŒÜŁæÉošÕÆ
            ' =================================================
            If Not myProcess Is Nothing Then

                ' The Finally block disposes the process object on every path, releasing its
                ' handle whether or not bcp succeeded.
                myProcess.Dispose()
            End If
        End Try
        '●žØ±ž™®ž≤
    End Sub

    Private Shared Function QuoteSqlIdentifier(ByVal name As String) As String
        ' Wraps a name in brackets and doubles any closing bracket inside it. Example: a]b becomes
        ' [a]]b].
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Quotes one argument for the standard Windows command-line parser. Backslashes are counted
    ''' and written out only once the next character shows whether they come before a quote.
    ''' </summary>
    Private Shared Function QuoteProcessArgument(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder()
        Dim backslashes As Integer = 0
        sb.Append(""""c)
        If value IsNot Nothing Then
            For Each c As Char In value
                If c = "\"c Then
                    backslashes += 1
                Else
                    If c = """"c Then
                        ' Backslashes before a quote are doubled, and one more escapes the quote.
                        ' Example: a\"b becomes "a\\\"b".
                        sb.Append("\"c, backslashes * 2 + 1)
                    Else
                        ' Backslashes before any other character are literal and are written
                        ' unchanged. Example: C:\dir\x keeps its single backslashes.
                        sb.Append("\"c, backslashes)
                    End If
                    sb.Append(c)
                    backslashes = 0
                End If
            Next
        End If
        ' Trailing backslashes are doubled so that the closing quote is not escaped. Example:
        ' C:\dir\ becomes "C:\dir\\". A Nothing value gives "".
        sb.Append("\"c, backslashes * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function


    ''' <summary>
    ''' ƒoƒbƒNƒAƒbƒvƒf[ƒ^‚©‚çŽx•¥Í‚¸ƒbnŽćž“o˜^Ž‚‘ģ¼ĪŃ‚đŽć“¾
    ''' </summary>
    ''' <param name="userContext"></param>
    ''' <param name="backupFilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDBBackupName(userContext As UserContextData, backupFilePath As String) As String
        Dim BackupName As String = ""
        Try
            Dim ds As DataSet
            ' RESTORE HEADERONLY reads the backup set headers from the file without restoring
            ' anything. The path is trimmed, and its single quotes are doubled.
            Dim sql As String = "RESTORE HEADERONLY FROM DISK = '" & Replace(Trim(backupFilePath), "'", "''") & "'"

            ds = ExecSelect(sql, New ParameterCollection, AddressOf GetBackupDataHeaderInfo, 0)

            ' The name comes from the first header row. When the file holds no backup sets an
            ' empty string is returned. Failures are rethrown without a log entry.
            If ds.Tables("T_BackupDataHeaderInfo").Rows.Count > 0 Then
                BackupName = NullReplace.NStr(ds.Tables("T_BackupDataHeaderInfo").Rows(0)("BackupName"))
            End If

            Return BackupName
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Receives the RESTORE HEADERONLY result under the name that GetDBBackupName reads back.
    ''' </summary>
    Private Function GetBackupDataHeaderInfo() As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        ds.Tables.Add("T_BackupDataHeaderInfo")
        Return ds
    End Function


    Public Function GetTempMyNumberDataUmu( _
                                               ByVal jimushoID As String, _
                                               ByVal komonsakiIDs As String(), _
                                               ByVal con As SqlClient.SqlConnection, _
                                               ByVal trans As SqlClient.SqlTransaction _
                                           ) As Boolean

        ' -------------------------------------------------
        ' —p•Ï
        ' -------------------------------------------------
        Dim sql As New System.Text.StringBuilder()
        Dim prms As New ParameterCollection()
        Dim ds As New DataSet()
        Dim i As Integer

        ' -------------------------------------------------
        ' ƒf[ƒ^Žæ“¾
        ' -------------------------------------------------
        sql.Append("select * from M_CmmNumberBasicInfo ")
        ' Always filters by office. The KomonsakiID list only narrows the result further.
        sql.Append("where JimushoID = @JimushoID ")

        prms.Add("@JimushoID", jimushoID)

        ' A Nothing or empty ID array adds no KomonsakiID filter, so all rows of the office are
        ' checked. Example: {K1,K2} gives "and KomonsakiID in (@KomonsakiID0,@KomonsakiID1)".
        If Not komonsakiIDs Is Nothing AndAlso komonsakiIDs.Length > 0 Then

            sql.Append("and KomonsakiID in (")

            For i = 0 To komonsakiIDs.Length - 1
                If i > 0 Then
                    sql.Append(",")
                End If
                sql.Append("@KomonsakiID" & CStr(i))
                prms.Add("@KomonsakiID" & CStr(i), komonsakiIDs(i))
            Next

            sql.Append(")")
        End If

        ' The query runs on the caller's connection and transaction. There is no try block, so
        ' failures go to the caller without a log entry.
        ds = ExecSelect(con, trans, sql.ToString(), prms, AddressOf GetDBDataSet, 0)

        ' ------------------------------------------------
        ' ƒeࢅ½ŒŸõ
        ' ------------------------------------------------
        If ds.Tables(0).Rows.Count = 0 Then
            Return False
        End If

        Dim dr As DataRow
        Dim hasMyNumber As Boolean = False

        ' —^‚¦‚ç‚ę‚½ŒöíX‚ÉM_CmmNumberBasicInfoAŻ°Ť×‚Ş‘¶Ý‚·‚é‚©
        For i = 0 To ds.Tables(0).Rows.Count - 1

            dr = ds.Tables(0).Rows(i)

            ' A blank number value is skipped without decoding, and the loop moves on to the next
            ' row.
            If NullReplace.NStr(dr("number")) <> String.Empty Then

                ' A row counts only when NumberDecoder returns a non-empty string. The first such
                ' row ends the loop with True.
                If MyNumber.NumberDecoder(NullReplace.NStr(dr("number"))) <> String.Empty Then
                    ' •œ†‰»‚Ĺ‚«‚½‚̀‚üC“o˜^‚Ş‚é‚ľË°ȹÀė‚đ”»’ű
                    hasMyNumber = True
                    Exit For
                End If

            End If

            dr = Nothing
        Next

        Return hasMyNumber

    End Function

    Public Function RestoreDBMyNumberData( _
                                              ByVal userContext As UserContextData, _
                                              ByVal komonsakiID As String, _
                                              ByVal targetTables As String(), _
                                              ByVal con As SqlClient.SqlConnection, _
                                              ByVal trans As SqlClient.SqlTransaction _
                                          ) As Boolean

        ' ---------------------------------------
        ' —p•Ï
        ' ---------------------------------------
        Dim sql As New System.Text.StringBuilder()
        Dim ds As New DataSet()
        Dim wMyNumberDac As New MyNumberSaibanDac() ' Ţ°ŽÒ°ś×“Œüę ·ž²Ūž
        Dim wMyNumberUtilDac As New MyNumberUtilDac() ' Ţ°ŽÒ°ś×“Œüę €ŕŠľÖ¯Ü
        Dim prms As ParameterCollection
        Dim rtn As Boolean = False

        Try

            ' ---------------------------------------
            ' ƒe[ƒuƒ‹•Ź‚Éƒf[ƒ^‚đ“]‘—‚·‚é
            ' ---------------------------------------
            For i As Integer = 0 To targetTables.Length - 1
                ' The StringBuilder is emptied on each pass, so each table starts a fresh
                ' statement.
                sql.Remove(0, sql.Length)
                ' The select runs against the connection's current database. On success the method
                ' leaves the connection in NMTempDB after each copied table and at the end.
                sql.Append("select * from " & targetTables(i) & " ")
                sql.Append("where JimushoID = @JimushoID ")
                sql.Append("and KomonsakiID = @komonsakiID ")

                prms = Nothing
                prms = New ParameterCollection()
                prms.Add("@JimushoID", userContext.JimushoID)
                prms.Add("@KomonsakiID", komonsakiID)

                ' [pap‚إŽ‚ĎJ•ž]ęßĎ’ăŻ°“ś—ˇžŠı‚Źƒf[ƒ^‚Žć“¾
                ds = ExecSelect(con, trans, sql.ToString(), prms, AddressOf GetDBDataSet, 0)

                ' A table with no rows for this client is skipped, and its NMDB rows are left as
                ' they are.
                If ds.Tables(0).Rows.Count > 0 Then

                    ' The connection switches to NMDB, and the delete that follows removes the
                    ' client's existing rows there before the copied rows are inserted. The result
                    ' is a replacement, not a merge.
                    con.ChangeDatabase("NMDB")

                    ' [pap‚¨‚æ‚ѶŚżžŁÓ¼‚ĚƒŒƒR[ƒh‚đíœ‚·‚é
                    sql.Remove(0, sql.Length)
                    sql.Append("delete " & targetTables(i) & " ")
                    sql.Append("where JimushoID = @JimushoID ")
                    sql.Append("and KomonsakiID = @komonsakiID ")

                    prms = Nothing
                    prms = New ParameterCollection()
                    prms.Add("@JimushoID", userContext.JimushoID)
                    prms.Add("@KomonsakiID", komonsakiID)

                    ExecDelete(con, trans, sql.ToString(), prms, 0)

                    ' The result table is renamed to the target table so the INSERT text is built
                    ' for that table's name.
                    ds.Tables(0).TableName = targetTables(i)

                    ' ·Ý“üĪÝœĄ¸Ś
                    Dim insertSql As String
                    insertSql = GetInsertSQL(ds, targetTables(i))
                    ' ·Ý“üĪÝŽ·Їń
                    Dim params As ArrayList
                    params = GetColumnInfos(ds, False, "")

                    prms = Nothing
                    prms = New ParameterCollection()

                    ' ź°Ū¸Žæ“¾
                    For Each prmname As String In params
                        ' A @LASTUPDATETIME parameter is kept out of the collection, and the row
                        ' loop below never fills it from the copied row.
                        If prmname.ToUpper() <> "@LASTUPDATETIME" Then
                            prms.Add(prmname)
                        End If
                    Next

                    Dim count As Integer = 0
                    Dim dr As DataRow
                    Dim targetColumn As String

                    ' One collection is reused for every row. Each value is overwritten from the
                    ' column named by the parameter without its @, for example @KomonsakiID reads
                    ' column KomonsakiID.
                    For Each dr In ds.Tables(0).Rows
                        For Each targetColumn In params
                            If targetColumn.ToUpper() <> "@LASTUPDATETIME" Then
                                prms.Items(targetColumn).Value = dr(targetColumn.Replace("@", ""))
                            End If
                        Next

                        count += ExecInsert(con, trans, insertSql, prms, 0)

                    Next

                    ' The connection switches back to NMTempDB so the next table's select reads
                    ' the source side again.
                    con.ChangeDatabase("NMTempDB")

                End If
            Next

            con.ChangeDatabase("NMDB")

            ' [pap”Ř‚Ć—PœOć}«ő’źć}ńÚÝÄÓİűāšéƬĶŻŠ²ż¼®ÄżÝ½ź°ÄżÝšŻĢŽæ“¾
            wMyNumberUtilDac = New MyNumberUtilDac()
            ' After copying, the method checks in NMDB whether number data now exists for this
            ' client. That check alone decides the return value, whatever the number of rows
            ' inserted.
            If wMyNumberUtilDac.IsMyNumberExist(con, trans, userContext, komonsakiID, 0, "") = True Then
                rtn = True
            End If

            ' The connection is left in NMTempDB on success. On failure it stays in whichever
            ' database it was last switched to.
            con.ChangeDatabase("NMTempDB")

            Return rtn

        Catch ex As Exception
            ' Unlike the other methods, this one logs through the framework Logger at ErrorWarn
            ' level before rethrowing.
            Framework.Library.Logger.Instance.WriteLine(Framework.Library.LogLevel.ErrorWarn, ex.ToString())
            Throw ex
        Finally
            ' Both helper references are cleared in every case, including after an exception.
            wMyNumberDac = Nothing
            wMyNumberUtilDac = Nothing
        End Try

    End Function

End Class
