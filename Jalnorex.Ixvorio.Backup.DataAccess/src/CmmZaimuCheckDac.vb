' Reads rows from several master tables and from a journal slip table, and loads a native bulk
' file into a temporary table. Every query method builds parameterized SQL and runs it through the
' inherited ExecSelect with GetDS as the DataSet factory. When the caller passes both a connection
' and a transaction, the query joins that transaction; otherwise it uses the overload that takes
' no connection. GetZaiSwkDenpyo adds date-range and closing-type conditions, and it gets the
' closing-type list from GetKessanKbn. GetCSVImpDS opens its own connection and transaction, then
' runs these steps on that one connection in a fixed order: it creates the temporary table, bulk
' inserts the file, reads the rows back and drops the table.
Imports System.Text
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

<Framework.Library.Attribute.ClassVersion("1.0.1")> _
Public Class CmmZaimuCheckDac
    Inherits DacBase

    ''' <summary>
    ''' The leading '#' makes this a SQL Server local temporary table, which only the connection
    ''' that created it can see, so every step that touches it must share one connection. The
    ''' literal "#Backup_Temp" is written out again in GetCSVImpDS, so a rename must change those
    ''' strings too.
    ''' </summary>
    Private Const BackupTableName As String = "#Backup_Temp"

    '-------------------------------
    '機能：顧問先内部ID取得処理
    '
    '引数：ArgJimushoID   - String          : 事務所ID
    '      ArgKomonsakiID - String          : 顧問先ID
    '
    '戻値：DataSet 内部ID
    '-------------------------------
    Public Function GetKmnInfoByKomonsakiID(ByVal ArgJimushoID As String, _
         ByVal ArgKomonsakiID As String, Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing, _
                       Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing _
                      ) As DataSet
        '内部変数
        Dim strSQL As String                    'SQL文
        Dim arParam As ParameterCollection      'パラメータ
        arParam = New ParameterCollection()
        Try
            ' Returns the internal ID for one office and client pair; when no row matches, the
            ' result holds an empty table rather than Nothing.
            strSQL = "SELECT NaibuID FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID "

            '共通条件
            arParam.Add("@JimushoID", ArgJimushoID)
            arParam.Add("@KomonsakiID", ArgKomonsakiID)

            '戻り
            Dim ds As DataSet = Nothing
            ' The plain And evaluates both tests, and both must pass: a connection given without a
            ' transaction, or the reverse, falls through to the overload that takes no connection.
            If Not (ArgSqlCon Is Nothing) And Not (ArgSqlTrans Is Nothing) Then
                ds = ExecSelect(ArgSqlCon, ArgSqlTrans, strSQL, arParam, _
                                New GetDataSet(AddressOf GetDS))
            Else
                ds = ExecSelect(strSQL, arParam, _
                                New GetDataSet(AddressOf GetDS))
            End If
            Return ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the matching rows as a DataSet rather than a Boolean, so the caller decides
    ''' existence by checking the row count; only rows whose SubSystemUseFlg is 1 count.
    ''' </summary>
    Public Function ExistsZaimu(ByVal ArgJimushoID As String, ByVal ArgNaibuID As String, _
                ByVal ArgZaiFromJigyoNendo As String, ByVal ArgZaiToJigyoNendo As String, _
                Optional ByVal ArgSubSystemID As String = "Zai", _
                       Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing, _
                       Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing _
                      ) As DataSet
        '内部変数
        Dim strSQL As New StringBuilder                    'SQL文
        Dim arParam As New ParameterCollection         'パラメータ
        Try
            strSQL.Append("SELECT * FROM M_CmmKomonsakiShoriKbn WHERE ")
            strSQL.Append("JimushoID = @JimushoID AND NaibuID = @NaibuID AND ")
            ' The period bounds use equality, not a range, so a row matches only when its start
            ' and end years are exactly the ones given.
            strSQL.Append("FromJigyoNendo = @FromJigyoNendo AND ToJigyoNendo = @ToJigyoNendo AND ")
            strSQL.Append("SubSystemID = @SubSystemID AND SubSystemUseFlg = 1 ")

            '共通条件
            arParam.Add("@JimushoID", ArgJimushoID)
            arParam.Add("@NaibuID", ArgNaibuID)
            ' CDate parses the strings with the current culture and throws InvalidCastException on
            ' text it cannot read; the Catch rethrows that exception to the caller.
            arParam.Add("@FromJigyoNendo", CDate(ArgZaiFromJigyoNendo))      '仮りで追加
            arParam.Add("@ToJigyoNendo", CDate(ArgZaiToJigyoNendo))          '仮りで追加
            arParam.Add("@SubSystemID", ArgSubSystemID)

            '戻り
            Dim ds As DataSet = Nothing
            If Not (ArgSqlCon Is Nothing) And Not (ArgSqlTrans Is Nothing) Then
                ds = ExecSelect(ArgSqlCon, ArgSqlTrans, strSQL.ToString(), arParam, _
                                New GetDataSet(AddressOf GetDS))
            Else
                ds = ExecSelect(strSQL.ToString(), arParam, _
                                New GetDataSet(AddressOf GetDS))
            End If
            Return ds
        Catch ex As Exception
            Throw ex
        Finally
            strSQL = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns True when at least one M_ZaiBasicInfo row matches all four keys, and False
    ''' otherwise.
    ''' </summary>
    Public Function ChkKamokuTaikei(ByVal ArgJimushoID As String, ByVal ArgNaibuID As String, _
               ByVal ArgKamokuTaikeiID As String, ByVal ArgKamokuTaikeiSubID As String, _
                      Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing, _
                      Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing _
                     ) As Boolean
        '内部変数
        Dim strSQL As New StringBuilder                    'SQL文
        Dim arParam As New ParameterCollection         'パラメータ
        Try
            strSQL.Append("SELECT * FROM M_ZaiBasicInfo WHERE ")
            strSQL.Append("JimushoID = @JimushoID AND NaibuID = @NaibuID AND ")
            strSQL.Append("KamokuTaikeiID = @KamokuTaikeiID AND KamokuTaikeiSubID = @KamokuTaikeiSubID ")

            '共通条件
            arParam.Add("@JimushoID", ArgJimushoID)
            arParam.Add("@NaibuID", ArgNaibuID)
            arParam.Add("@KamokuTaikeiID", ArgKamokuTaikeiID)
            arParam.Add("@KamokuTaikeiSubID", ArgKamokuTaikeiSubID)

            '戻り
            Dim ds As DataSet = Nothing
            If Not (ArgSqlCon Is Nothing) And Not (ArgSqlTrans Is Nothing) Then
                ds = ExecSelect(ArgSqlCon, ArgSqlTrans, strSQL.ToString(), arParam, _
                                New GetDataSet(AddressOf GetDS))
            Else
                ds = ExecSelect(strSQL.ToString(), arParam, _
                                New GetDataSet(AddressOf GetDS))
            End If

            ' OrElse skips Tables(0) when ds is Nothing; Select() with no filter returns every
            ' row, so Length is the row count, and an empty table gives False.
            If ds Is Nothing OrElse ds.Tables(0).Select().Length <= 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            strSQL = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Passed as the GetDataSet delegate so that each query gets a new DataSet holding one empty
    ''' table named "GetDS"; results from different calls therefore never share an instance.
    ''' </summary>
    Private Function GetDS() As DataSet
        Dim ds As DataSet = New DataSet()
        ds.Tables.Add("GetDS")

        Return ds
    End Function

    '-------------------------------
    '機能：財務勘定科目マスタデータ取得
    '
    '引数：ArgJimushoID   - String          : 事務所ID
    '      ArgNaibuID     - String          : 内部ID
    '
    '戻値：DataSet 
    '-------------------------------
    Public Function GetZaiKJKamoku(ByVal ArgJimushoID As String, _
         Optional ByVal ArgNaibuID As String = "", _
                       Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing, _
                       Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing _
                      ) As DataSet
        '内部変数
        Dim strSQL As String                    'SQL文
        Dim arParam As ParameterCollection      'パラメータ
        arParam = New ParameterCollection()
        Try
            ' The office filter always applies, and further conditions are appended with AND.
            strSQL = "SELECT * FROM M_ZaiKanjoKamoku WHERE JimushoID = @JimushoID "

            '共通条件
            arParam.Add("@JimushoID", ArgJimushoID)
            ' Trim turns Nothing into "", so a blank, Nothing or defaulted ID adds no NaibuID
            ' filter and the query returns every row for the office.
            If Trim(ArgNaibuID) <> "" Then
                strSQL = strSQL & "AND NaibuID = @NaibuID "
                arParam.Add("@NaibuID", ArgNaibuID)
            End If

            '戻り
            Dim ds As DataSet = Nothing
            If Not (ArgSqlCon Is Nothing) And Not (ArgSqlTrans Is Nothing) Then
                ds = ExecSelect(ArgSqlCon, ArgSqlTrans, strSQL, arParam, _
                                New GetDataSet(AddressOf GetDS))
            Else
                ds = ExecSelect(strSQL, arParam, _
                                New GetDataSet(AddressOf GetDS))
            End If
            Return ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    '-------------------------------
    '機能：補助科目マスタデータ取得処理
    '
    '引数：ArgJimushoID   - String          : 事務所ID
    '      ArgNaibuID     - String          : 内部ID
    '
    '戻値：DataSet 
    '-------------------------------
    Public Function GetZaiHJKamoku(ByVal ArgJimushoID As String, _
         Optional ByVal ArgNaibuID As String = "", _
                       Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing, _
                       Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing _
                      ) As DataSet
        '内部変数
        Dim strSQL As String                                'SQL文
        Dim arParam As ParameterCollection                  'パラメータ
        arParam = New ParameterCollection()
        Try
            strSQL = "SELECT * FROM M_ZaiHojoKamoku WHERE JimushoID = @JimushoID "

            '共通条件
            arParam.Add("@JimushoID", ArgJimushoID)
            ' Same optional NaibuID rule as the other master reads: a blank ID returns the whole
            ' office.
            If Trim(ArgNaibuID) <> "" Then
                strSQL = strSQL & "AND NaibuID = @NaibuID "
                arParam.Add("@NaibuID", ArgNaibuID)
            End If

            '戻り
            Dim ds As DataSet = Nothing
            If Not (ArgSqlCon Is Nothing) And Not (ArgSqlTrans Is Nothing) Then
                ds = ExecSelect(ArgSqlCon, ArgSqlTrans, strSQL, arParam, _
                                New GetDataSet(AddressOf GetDS))
            Else
                ds = ExecSelect(strSQL, arParam, _
                                New GetDataSet(AddressOf GetDS))
            End If
            Return ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    '-------------------------------
    '機能：財務顧問先部門情報マスタデータ取得
    '
    '引数：ArgJimushoID   - String          : 事務所ID
    '      ArgNaibuID     - String          : 内部ID
    '
    '戻値：DataSet 
    '-------------------------------
    Public Function GetZaiKmnBmnInfo(ByVal ArgJimushoID As String, _
         Optional ByVal ArgNaibuID As String = "", _
                       Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing, _
                       Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing _
                      ) As DataSet
        '内部変数
        Dim strSQL As String                    'SQL文
        Dim arParam As ParameterCollection      'パラメータ
        arParam = New ParameterCollection()
        Try
            strSQL = "SELECT * FROM M_CmmZaiKomonsakiBumonInfo WHERE JimushoID = @JimushoID "

            '共通条件
            arParam.Add("@JimushoID", ArgJimushoID)
            ' Same optional NaibuID rule as above: a blank ID returns every branch row for the
            ' office.
            If Trim(ArgNaibuID) <> "" Then
                strSQL = strSQL & "AND NaibuID = @NaibuID "
                arParam.Add("@NaibuID", ArgNaibuID)
            End If

            '戻り
            Dim ds As DataSet = Nothing
            If Not (ArgSqlCon Is Nothing) And Not (ArgSqlTrans Is Nothing) Then
                ds = ExecSelect(ArgSqlCon, ArgSqlTrans, strSQL, arParam, _
                                New GetDataSet(AddressOf GetDS))
            Else
                ds = ExecSelect(strSQL, arParam, _
                                New GetDataSet(AddressOf GetDS))
            End If
            Return ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '-------------------------------
    '機能：財務仕訳伝票データ取得処理
    '
    '引数：ArgJimushoID   - String            : 事務所ID
    '      ArgShoriKbn    - Integer           : 処理区分
    '      ArgNaibuID     - String            : 内部ID
    '      ArgZaiChkData  - CmmZaimuCheckData : チェック条件
    '
    '戻値：DataSet
    '-------------------------------
    Public Function GetZaiSwkDenpyo(ByVal ArgJimushoID As String, Optional ByVal ArgShoriKbn As Integer = 0, _
         Optional ByVal ArgNaibuID As String = "", Optional ByVal ArgZaiChkData As CmmZaimuCheckData = Nothing, _
                       Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing, _
                       Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing _
                      ) As DataSet
        '内部変数
        Dim strSQL As New StringBuilder                      'SQL文
        Dim arParam As New ParameterCollection                   'パラメータ
        Dim strKessanKbn As String = ""     '決算区分
        Try
            ' Starts from all slips of the office; the optional NaibuID and the check conditions
            ' below narrow the result.
            strSQL.Append("SELECT * FROM M_ZaiShiwakeDenpyo WHERE JimushoID = @JimushoID ")

            '共通条件
            arParam.Add("@JimushoID", ArgJimushoID)
            If Trim(ArgNaibuID) <> "" Then
                strSQL.Append(" AND NaibuID = @NaibuID ")
                arParam.Add("@NaibuID", ArgNaibuID)
            End If

            ' Without check data, or with a ShoriKbn that matches neither case, no date or
            ' closing-type condition is added.
            If Not ArgZaiChkData Is Nothing Then
                Select Case ArgShoriKbn
                    ' This mode keeps slips dated inside the range from start date to end date,
                    ' and only of the closing types returned by GetKessanKbn; a blank bound leaves
                    ' that side of the range open.
                    Case uc_ShoriKbnZaimu.GetKeikokuLst             '始期開始
                        strKessanKbn = GetKessanKbn(ArgShoriKbn, ArgZaiChkData)
                        '範囲開始日付(自)～終了日付(至)
                        If Trim(ArgZaiChkData.SwkStartNengappi).Length > 0 Then
                            strSQL.Append(" AND DenpyoDate >= @SwkStartNengappi ")
                            arParam.Add("@SwkStartNenGappi", Format(ArgZaiChkData.SwkStartNengappi, "yyyy/MM/dd"))
                        End If
                        If Trim(ArgZaiChkData.SwkEndNengappi).Length > 0 Then
                            strSQL.Append(" AND DenpyoDate <= @SwkEndNenGappi ")
                            arParam.Add("@SwkEndNenGappi", Format(ArgZaiChkData.SwkEndNengappi, "yyyy/MM/dd"))
                        End If
                        '決算区分(取得元：データ移行設定の入力パラメータ条件の決算区分)
                        If Trim(strKessanKbn).Length > 0 Then
                            ' The IN list is concatenated into the SQL text rather than passed as
                            ' a parameter; it comes only from GetKessanKbn, whose results are
                            ' fixed digit lists such as "0,1", giving for example IN( 0,1 ).
                            strSQL.Append(" AND KessanKbn IN( ")
                            strSQL.Append(strKessanKbn)
                            strSQL.Append(" ) ")
                        End If
                    ' This mode selects slips dated outside the range, or slips inside the range
                    ' with a listed closing type. Example with both dates and list "0,2": AND
                    ' (DenpyoDate < @S OR DenpyoDate > @E OR (KessanKbn IN( 0,2) AND DenpyoDate >=
                    ' @S AND DenpyoDate <= @E )).
                    Case uc_ShoriKbnZaimu.GetBasic                  '始期基本
                        '範囲開始日付(自)～終了日付(至)
                        strSQL.Append(" AND (")
                        strKessanKbn = GetKessanKbn(ArgShoriKbn, ArgZaiChkData)
                        If Trim(ArgZaiChkData.SwkStartNengappi).Length > 0 AndAlso Trim(ArgZaiChkData.SwkEndNengappi).Length > 0 Then
                            strSQL.Append("DenpyoDate < @SwkStartNengappi OR DenpyoDate > @SwkEndNenGappi ")
                            ' Here CDate parses each date before formatting, so a date string it
                            ' cannot read throws before the query runs.
                            arParam.Add("@SwkStartNenGappi", Format(CDate(ArgZaiChkData.SwkStartNengappi), "yyyy/MM/dd"))
                            arParam.Add("@SwkEndNenGappi", Format(CDate(ArgZaiChkData.SwkEndNengappi), "yyyy/MM/dd"))
                        Else
                            ' With only one bound given, "outside the range" becomes a single
                            ' comparison; the two ifs cannot both run here, because the case with
                            ' both bounds was handled above.
                            If Trim(ArgZaiChkData.SwkStartNengappi).Length > 0 Then
                                strSQL.Append("DenpyoDate < @SwkStartNengappi ")
                                arParam.Add("@SwkStartNenGappi", Format(CDate(ArgZaiChkData.SwkStartNengappi), "yyyy/MM/dd"))
                            End If
                            If Trim(ArgZaiChkData.SwkEndNengappi).Length > 0 Then
                                strSQL.Append("DenpyoDate > @SwkEndNenGappi ")
                                arParam.Add("@SwkEndNenGappi", Format(CDate(ArgZaiChkData.SwkEndNengappi), "yyyy/MM/dd"))
                            End If
                        End If

                        '決算区分(取得元：データ移行設定の入力パラメータ条件の決算区分)
                        If Trim(strKessanKbn).Length > 0 Then
                            ' " OR " is needed only when a date comparison came before; otherwise
                            ' the closing-type group follows "(" directly.
                            If Trim(ArgZaiChkData.SwkStartNengappi).Length > 0 OrElse _
                                Trim(ArgZaiChkData.SwkEndNengappi).Length > 0 Then
                                strSQL.Append(" OR ")
                            End If
                            ' Inside the group, the same date parameters are reused to limit the
                            ' listed closing types to slips inside the range.
                            strSQL.Append(" (KessanKbn IN( ")
                            strSQL.Append(strKessanKbn)
                            strSQL.Append(")")
                            '開始日付
                            If Trim(ArgZaiChkData.SwkStartNengappi).Length > 0 Then
                                strSQL.Append(" AND DenpyoDate >= @SwkStartNengappi ")
                            End If
                            '終了日付
                            If Trim(ArgZaiChkData.SwkEndNengappi).Length > 0 Then
                                strSQL.Append(" AND DenpyoDate <= @SwkEndNenGappi ")
                            End If
                            strSQL.Append(")")
                        End If
                        ' The suffix test is true only when nothing was appended after the opening
                        ' parenthesis, that is, when there is no date and no closing-type list.
                        If strSQL.ToString().EndsWith(" AND (") Then
                            ' With neither a date nor a closing type, no slip lies outside the
                            ' range or has a listed closing type, so the group selects none.
                            strSQL.Append("1 = 0")
                        End If
                        ' Closes the group opened at " AND (", so the SQL stays balanced on every
                        ' path.
                        strSQL.Append(")")
                End Select
            End If

            '戻り
            Dim ds As DataSet = Nothing
            If Not (ArgSqlCon Is Nothing) And Not (ArgSqlTrans Is Nothing) Then
                ds = ExecSelect(ArgSqlCon, ArgSqlTrans, strSQL.ToString(), arParam, _
                                New GetDataSet(AddressOf GetDS))
            Else
                ds = ExecSelect(strSQL.ToString(), arParam, _
                                New GetDataSet(AddressOf GetDS))
            End If
            Return ds
        Catch ex As Exception
            Throw ex
        Finally
            strSQL = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Maps the mode, start and end kinds and KessanKbn to a comma list of closing-type codes (0, 1
    ''' or 2). An empty string means no closing-type condition, and it is also the result for a
    ''' KessanKbn that matches no case.
    ''' </summary>
    Private Function GetKessanKbn(ByVal ArgShoriKbn As Integer, _
                                  ByVal ArgZaiChkData As CmmZaimuCheckData) As String
        Dim strKessanKbn As String = ""
        Select Case ArgShoriKbn
            ' Within the range, the lists from the two modes are complements within 0,1,2. For
            ' example, KibanData without KessanOnly gives "1" here and "0,2" under GetBasic; when
            ' both kinds are KessanOnly, the results are "2" and "0,1".
            Case uc_ShoriKbnZaimu.GetKeikokuLst             '始期開始
                If Trim(ArgZaiChkData.SwkStartKbn).Equals(uc_SwkStartKbn.KessanOnly) AndAlso _
                    Trim(ArgZaiChkData.SwkEndKbn).Equals(uc_SwkEndKbn.KessanOnly) Then
                    strKessanKbn = "2"      '開始区分、終了区分ともに「決算集約のみ」の場合、(2:集約)
                Else
                    Select Case Trim(ArgZaiChkData.KessanKbn)
                        Case uc_KessanKbn.JikikessanData
                            If Trim(ArgZaiChkData.SwkStartKbn).Equals(uc_SwkStartKbn.KessanOnly) OrElse _
                                                        Trim(ArgZaiChkData.SwkEndKbn).Equals(uc_SwkEndKbn.KessanOnly) Then
                                strKessanKbn = "0,1,2"      '(0:当期、1:期首、2:集約)
                            Else
                                strKessanKbn = "0,1"        '(0:当期、1:期首)
                            End If
                        Case uc_KessanKbn.KibanData
                            If Trim(ArgZaiChkData.SwkStartKbn).Equals(uc_SwkStartKbn.KessanOnly) OrElse _
                                                        Trim(ArgZaiChkData.SwkEndKbn).Equals(uc_SwkEndKbn.KessanOnly) Then
                                strKessanKbn = "1,2"        '(1:期首、2:集約)
                            Else
                                strKessanKbn = "1"          '(1:期首)
                            End If
                        Case uc_KessanKbn.SyukeiData
                            strKessanKbn = "0,1,2"      '(0:当期、1:期首、2:集約)
                    End Select
                End If
            ' Here the list names the closing types GetBasic takes from inside the range; "" means
            ' it takes only slips outside the range. For example, JikikessanData gives "" when
            ' either kind is KessanOnly, because GetKeikokuLst already takes 0,1,2.
            Case uc_ShoriKbnZaimu.GetBasic                  '始期基本
                If Trim(ArgZaiChkData.SwkStartKbn).Equals(uc_SwkStartKbn.KessanOnly) AndAlso _
                    Trim(ArgZaiChkData.SwkEndKbn) = uc_SwkEndKbn.KessanOnly Then
                    strKessanKbn = "0,1"      '開始区分、終了区分ともに「決算集約のみ」の場合、(0:当期、1:期首)
                Else
                    Select Case Trim(ArgZaiChkData.KessanKbn)
                        Case uc_KessanKbn.JikikessanData
                            If Trim(ArgZaiChkData.SwkStartKbn).Equals(uc_SwkStartKbn.KessanOnly) OrElse _
                                                        Trim(ArgZaiChkData.SwkEndKbn).Equals(uc_SwkEndKbn.KessanOnly) Then
                                strKessanKbn = ""
                            Else
                                strKessanKbn = "2"
                            End If
                        Case uc_KessanKbn.KibanData
                            If Trim(ArgZaiChkData.SwkStartKbn).Equals(uc_SwkStartKbn.KessanOnly) OrElse _
                                                        Trim(ArgZaiChkData.SwkEndKbn).Equals(uc_SwkEndKbn.KessanOnly) Then
                                strKessanKbn = "0"
                            Else
                                strKessanKbn = "0,2"
                            End If
                        Case uc_KessanKbn.SyukeiData
                            strKessanKbn = ""
                    End Select
                End If
        End Select
        Return strKessanKbn
    End Function

    ''' <summary>
    ''' Opens its own connection to "Pap05DB", whatever the caller's context. It resolves the table
    ''' name, creates the temporary copy, bulk loads the file, reads the rows and drops the table,
    ''' all in one transaction. The result is a DataSet returned as Object.
    ''' </summary>
    Public Function GetCSVImpDS(ByVal ArgTableName As String, ByVal ArgFileName As String) As Object
        Dim strSQL As String = ""
        Dim dp As ParameterCollection

        Dim ds As DataSet

        Dim sql_con As SqlClient.SqlConnection
        Dim sql_trans As SqlClient.SqlTransaction
        Dim sql_cmd As SqlClient.SqlCommand
        Try
            sql_con = Connection.Create("Pap05DB")
            sql_con.Open()
            sql_trans = sql_con.BeginTransaction()

            sql_cmd = sql_con.CreateCommand()
            sql_cmd.Transaction = sql_trans
            sql_cmd.CommandType = CommandType.Text
            ' The timeout comes from the server configuration for the same database key, so long
            ' bulk loads follow that setting.
            sql_cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            'テンポラリテーブルの作成とデータのインポート 
            sql_cmd.CommandText = "SELECT QUOTENAME(OBJECT_SCHEMA_NAME(OBJECT_ID(@TableName))) + '.' + QUOTENAME(OBJECT_NAME(OBJECT_ID(@TableName)))"
            ' OBJECT_ID resolves the name on the server, and QUOTENAME brackets the schema and
            ' object, so only a name of an existing object reaches the SQL text built below.
            sql_cmd.Parameters.AddWithValue("@TableName", ArgTableName)
            Dim objTableName As Object = sql_cmd.ExecuteScalar()
            sql_cmd.Parameters.Clear()
            ' ExecuteScalar yields DBNull when OBJECT_ID finds nothing; either way the method
            ' throws ArgumentException, and the Catch rolls back.
            If objTableName Is Nothing OrElse IsDBNull(objTableName) Then
                Throw New ArgumentException("Invalid object name.", "ArgTableName")
            End If

            ' SELECT TOP 0 INTO copies only the column structure of the resolved table, so the
            ' native file must match that table's columns.
            sql_cmd.CommandText = "SELECT TOP 0 * INTO " & BackupTableName & " FROM " & CStr(objTableName)
            sql_cmd.ExecuteNonQuery()

            ' Runs on the same command, and so on the same connection and transaction, because
            ' only this connection can see the temporary table.
            BulkInsert(sql_cmd, BackupTableName, ArgFileName)

            dp = New ParameterCollection()
            strSQL = "SELECT * FROM #Backup_Temp"
            If sql_con Is Nothing Then
                ds = ExecSelect(strSQL, dp, _
                                New GetDataSet(AddressOf BackupTempDataSet))
            Else
                ' Reads the loaded rows through the same connection and transaction; any other
                ' connection could not see the temporary table.
                ds = ExecSelect(sql_con, sql_trans, strSQL, dp, _
                                New GetDataSet(AddressOf BackupTempDataSet))
            End If

            '一時テーブルの破棄
            sql_cmd.CommandText = "drop table #Backup_Temp"
            ' Drops the temporary table before the commit, so the connection does not keep it
            ' after this method.
            sql_cmd.ExecuteNonQuery()

            'コミット
            sql_trans.Commit()

            Return ds
        Catch ex As Exception
            ' The rollback also undoes the temporary table creation and the bulk insert done in
            ' this transaction.
            If Not IsNothing(sql_trans) Then sql_trans.Rollback()
            Throw ex
        Finally
            dp = Nothing

            'コネクション情報の設定
            If Not IsNothing(sql_con) Then
                ' The connection is closed and disposed first; the transaction and command are
                ' disposed after it.
                sql_con.Close()
                sql_con.Dispose()
            End If

            If Not IsNothing(sql_trans) Then
                sql_trans.Dispose()
            End If

            If Not sql_cmd Is Nothing Then
                sql_cmd.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' The factory for the read-back names its table after the temporary table, so callers find the
    ''' rows under that name.
    ''' </summary>
    Private Function BackupTempDataSet() As DataSet
        Dim ds As DataSet = New DataSet
        ds.Tables.Add(BackupTableName)

        Return ds
    End Function

    'バッファオーバーフロー対策（パラメータ数：255）
    Private Sub BulkInsert(ByVal ArgSqlCmd As SqlClient.SqlCommand, _
                           ByVal ArgTableName As String, _
                           ByVal ArgFileName As String)
        Dim strDBName As String
        Dim strSQL As String
        Try
            'データベース名取得
            strDBName = Framework.Library.RegUtil.GetSettingString("DataBase", _
                                                 "\DataBase\Pap05DB")
            ' The database name comes from a registry setting. The target becomes a three-part
            ' name with an empty schema part, such as db..#Backup_Temp. The file path is a SQL
            ' literal, so doubling single quotes keeps it inside the quotes. SQL Server reads the
            ' file itself, so the path must be reachable from the server, and the file must be in
            ' native format.
            strSQL = "BULK INSERT " _
                     & strDBName _
                     & ".." _
                     & ArgTableName _
                     & " FROM '" & Replace(ArgFileName, "'", "''") & "' WITH (DATAFILETYPE = 'native')"

            ' Reuses the caller's command, so the bulk insert joins that command's connection and
            ' transaction.
            ArgSqlCmd.CommandText = strSQL
            ArgSqlCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
