Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

''' <summary>
''' ³¥ÝÄØ â±ÝÃÞ°À±×ÃÑ°Ùµ±°½ÐÝÄÞ
''' </summary>
''' <remarks>
''' ³¥ÝÄØ â±ÝÃÞ°À±×ÃÑ°Ùµ±°½ÐÝÄÞ
''' </remarks>
<ClassVersionAttribute("10.2.0")> _
Public Class Fwk_DatalistDac

    Inherits DacBase

    ''' <summary>
    ''' ÃÞ°À±×ÃÑ°Ù®³¥ÝÄØ»Þ¯¸
    ''' </summary>
    ''' <remarks>
    ''' ³¥ÝÄØ â±ÝÃÞ°À±×ÃÑ°Ùµ±°½ÐÝÄÞ
    ''' </remarks>
    Public Sub New()

    End Sub

#Region "SQL"
    ''' <summary>
    ''' insert SQL (   T_Fwk_DatalistControl)
    ''' </summary>
    Private Const SQL_INSERT_FWK_DATALISTCONTROL1 As String = " (JimushoID,NaibuID"
    ''' <summary>
    ''' Second fragment of the insert text. InsertFwk_Datalist puts the caller's extra column list
    ''' before it and the extra values after it. The fixed columns JimushoID, NaibuID,
    ''' LastUpdateUserID and LastUpdateTime therefore surround whatever the caller adds.
    ''' </summary>
    Private Const SQL_INSERT_FWK_DATALISTCONTROL2 As String = ",LastUpdateUserID,LastUpdateTime) values( @JimushoID,@NaibuID"
    ''' <summary>
    ''' Closes the values list. LastUpdateTime is filled on the server by getdate(), so no parameter
    ''' is bound for it.
    ''' </summary>
    Private Const SQL_INSERT_FWK_DATALISTCONTROL3 As String = ",@LastUpdateUserID,getdate() )"

    ''' <summary>
    '''  delete SQL (   T_Fwk_DatalistControl)
    ''' </summary>
    Private Const SQL_DELETE_FWK_DATALISTCONTROL As String = " where jimushoid = @jimushoid " _
                                        & "   and naibuid = @naibuid "

    ''' <summary>
    '''  delete SQL (   T_Fwk_DatalistControl)
    ''' </summary>
    Private Const SQL_DELETE_FWK_DATALISTCONTROL_ALL As String = ""

#End Region


    ''' <summary>
    ''' Insert T_fwk_DatalistControl
    ''' </summary>
    ''' <param name="JimushoID">JimushoID</param>
    ''' <param name="NaibuID">²Ó°ÑìÉÞÞÆ¯¸»Þ¯¸¼°ÄÞ</param>
    ''' <param name="UserID">UserID</param>
    ''' <param name="TableName">Insert¦°ÌÞ§¸Ä°ÌßÌ¾·Ý</param>
    ''' <param name="addparam1">insert½ÀÞ·(¶ÞÝË×ÑëºÞ»Þ¯¸ºÞØì°ÄÞÜÅÔ¶¼­°Ìß)</param>
    ''' <param name="addparam2">insert½ÀÞ·(¶ÞÝË×ÑëÊÞ¯Ìßºß°Êß°ÄÞÜÅÔ¶¼­°Ìß)</param>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="DataVersion">DataVersion</param>
    ''' <returns>Integer (insert¶Þ°ÀÍÑ)</returns>
    ''' <remarks>
    ''' insert¶Þ°ÀÍÑOK æ³¥ÝÄØ¶Þ°ÀÍÑ
    ''' </remarks>
    Public Function InsertFwk_Datalist(ByVal JimushoID As String, ByVal NaibuID As Integer, ByVal UserID As String, ByVal TableName As String, ByVal addparam1 As String, ByVal addparam2 As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer

        Dim cnt As Integer  'Return value save
        Dim iParams As DacBase.ParameterCollection = New DacBase.ParameterCollection

        'Create Insert SQL
        Dim strSQL As String = "insert into " & TableName
        ' With TableName "T_X", addparam1 ",Name" and addparam2 ",'abc'", the text becomes "insert
        ' into T_X (JimushoID,NaibuID,Name,LastUpdateUserID,LastUpdateTime) values(
        ' @JimushoID,@NaibuID,'abc',@LastUpdateUserID,getdate() )". Both extras must start with a
        ' comma and hold matching item counts, and addparam2 can use only literals or the three
        ' parameters bound here.
        strSQL = strSQL & SQL_INSERT_FWK_DATALISTCONTROL1 & addparam1 & SQL_INSERT_FWK_DATALISTCONTROL2 & addparam2 & SQL_INSERT_FWK_DATALISTCONTROL3

        ' Names are registered first and values are assigned by name afterwards, so each name here
        ' must match the placeholder text in the SQL fragments.
        iParams.Add("@JimushoID")
        iParams.Add("@NaibuID")
        iParams.Add("@LastUpdateUserID")

        Try
            iParams("@JimushoID").Value = JimushoID
            iParams("@NaibuID").Value = NaibuID
            iParams("@LastUpdateUserID").Value = UserID
            ' Without a connection, the base class runs the insert on its own. With one, the
            ' statement joins the caller's connection and transaction, so it commits or rolls back
            ' with the caller's other work.
            If con Is Nothing Then
                cnt = cnt + MyBase.ExecInsert(strSQL, iParams, DataVersion)
            Else
                cnt = cnt + MyBase.ExecInsert(con, trans, strSQL, iParams, DataVersion)
            End If
        Catch ex As SqlClient.SqlException
            ' Both catch blocks rethrow, so any database or other failure reaches the caller and
            ' no count is returned.
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

        Return cnt

    End Function


    ''' <summary>
    ''' Insert T_Fwk_datalist
    ''' </summary>
    ''' <param name="JimushoID">JimushoID</param>
    ''' <param name="NaibuID">²Ó°ÑìÉÞÞÆ¯¸»Þ¯¸¼°ÄÞ</param>
    ''' <param name="UserID">UserID</param>
    ''' <param name="InsertSQL">InsertSQLÌ§¸</param>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="DataVersion">DataVersion</param>
    ''' <returns>Integer (insert¶Þ°ÀÍÑ)</returns>
    ''' <remarks>
    ''' insert¶Þ°ÀÍÑOK æ³¥ÝÄØ¶Þ°ÀÍÑ
    ''' </remarks>
    Public Function InsertDatalistFromSQL(ByVal JimushoID As String, ByVal NaibuID As Integer, ByVal UserID As String, ByVal InsertSQL As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer

        Dim cnt As Integer  'Return value save
        Dim iParams As DacBase.ParameterCollection = New DacBase.ParameterCollection

        'Create Insert SQL
        Dim strSQL As String = InsertSQL

        ' The caller's InsertSQL may refer to @JimushoID, @NaibuID and @UserID. All three are
        ' bound on every call, with the same connection choice as InsertFwk_Datalist.
        iParams.Add("@JimushoID")
        iParams.Add("@NaibuID")
        iParams.Add("@UserID")

        Try
            iParams("@JimushoID").Value = JimushoID
            iParams("@NaibuID").Value = NaibuID
            iParams("@UserID").Value = UserID

            If con Is Nothing Then
                cnt = cnt + MyBase.ExecInsert(strSQL, iParams, DataVersion)
            Else
                cnt = cnt + MyBase.ExecInsert(con, trans, strSQL, iParams, DataVersion)
            End If
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

        Return cnt

    End Function

    ''' <summary>
    ''' Delete T_Fwk_DatalistControl
    ''' </summary>
    ''' <param name="JimushoID">JimushoID</param>
    ''' <param name="NaibuID">²Ó°ÑìÉÞÞÆ¯¸»Þ¯¸¼°ÄÞ</param>
    ''' <param name="TableName">Delete¦°ÌÞ§¸Ä°ÌßÌ¾·Ý</param>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="DataVersion">DataVersion</param>
    ''' <returns>Integer (delete¶Þ°ÀÍÑ)</returns>
    ''' <remarks>
    ''' delete¶Þ°ÀÍÑOK æ³¥ÝÄØ¶Þ°ÀÍÑ
    ''' </remarks>
    Public Function DeleteFwk_Datalist(ByVal JimushoID As String, ByVal NaibuID() As String, ByVal TableName As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As String

        Dim strRtn As String

        Dim dPs As DacBase.ParameterCollection = New DacBase.ParameterCollection

        ' DELETE on the named table. The WHERE clause is assembled below from the columns the
        ' table actually has.
        Dim strSQL As String = "Delete " & TableName
        Dim blnExistf As Boolean

        Dim intcnt As Integer
        Dim intcount As Integer

        ' Looks up the table's columns through sp_columns. The JimushoID filter is added only when
        ' that column exists, so one method serves tables with or without it.
        blnExistf = PrvFuncExistField(TableName, "JimushoID")
        If blnExistf Then
            strSQL += " where jimushoid = @jimushoid "
            dPs.Add("@JimushoID", JimushoID)
        End If

        ' A Nothing array, or one whose first element is blank, means no NaibuID filter; otherwise
        ' every element is used. If the table also lacks JimushoID, the statement has no WHERE
        ' clause and covers every row of the table.
        If NaibuID Is Nothing Then
        ElseIf Trim(NaibuID(0)) = "" Then
        Else
            If blnExistf = False Then
                strSQL += " where NaibuId IN("
            Else
                strSQL += " AND NaibuId IN("
            End If


            ' Values go into the text as numbers rather than as parameters. CLng makes each one
            ' numeric, so a non-numeric element throws before the delete runs. For {"3","17"}
            ' after a JimushoID filter, the text ends " AND NaibuId IN(3,17)".
            For intcnt = 0 To NaibuID.Length - 1
                If intcnt = NaibuID.Length - 1 Then
                    strSQL = strSQL & CLng(NaibuID(intcnt)) & ")"
                Else
                    strSQL = strSQL & CLng(NaibuID(intcnt)) & ","
                End If

            Next
        End If

        intcount = 0

        Try
            If con Is Nothing Then
                ' The affected-row count from ExecDelete is returned as a string, for example "5".
                ' Only SqlException is caught and rethrown; other exceptions pass up unchanged.
                intcount = intcount + MyBase.ExecDelete(strSQL, dPs, DataVersion)
            Else
                intcount = intcount + MyBase.ExecDelete(con, trans, strSQL, dPs, DataVersion)
            End If
        Catch ex As SqlClient.SqlException
            Throw ex
        End Try

        Return CStr(intcount)
    End Function

    ''' <summary>
    ''' Returns True when ArgStrField names a column of ArgStrTable, by listing the table's columns
    ''' with the sp_columns system procedure. It opens its own connection from the "Pap05DB"
    ''' connection string, so it never takes part in a caller's transaction, and each call is a
    ''' separate round trip.
    ''' </summary>
    Private Function PrvFuncExistField(ByVal ArgStrTable As String, ByVal ArgStrField As String) As Boolean


        Dim objCon As SqlClient.SqlConnection = New SqlClient.SqlConnection(ServerConfiguration.Instance.ConnectionString("Pap05DB"))
        Dim objCmd As New SqlClient.SqlCommand

        Try

            objCmd.Connection = objCon
            objCmd.CommandText = "sp_columns"

            objCmd.Parameters.Add("@table_name", Trim(ArgStrTable))

            ' Set Command type as Stored Procedure
            objCmd.CommandType = CommandType.StoredProcedure

            ' Open Connection 
            objCon.Open()

            ' Execute the command
            Dim objSqlDataReader As SqlClient.SqlDataReader = objCmd.ExecuteReader()

            ' Reads one row per column. The names are compared after Trim with ordinary String
            ' equality, which is case-sensitive: "jimushoid" would not match "JimushoID". The
            ' first match returns True at once.
            Do While objSqlDataReader.Read
                If Trim(ArgStrField) = Trim(CStr(objSqlDataReader.Item("COLUMN_NAME"))) Then
                    objCon.Close()
                    Return True
                End If
            Loop

            ' Reached when no column matched, including when sp_columns returns no rows for the
            ' name.
            Return False

        Catch ex As Exception
            Throw ex
        Finally
            ' Finally closes and disposes the connection on every exit, including the early return
            ' inside the loop.
            If objCon IsNot Nothing Then
                objCon.Close()
                objCon.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' °ÝÄÞ³¥ÝÄØ»Þ¯¸¾ÝÀÞ°À
    ''' </summary>
    ''' <param name="ToNaibuID">ì°ÀÞ°ÄÞ»Þ¯¸¼°ÄÞ</param>
    ''' <param name="TableName">ì°ÌÞ§¸Ä°ÌßÌ¾·Ý</param>
    ''' <param name="UserContext">Ò°¿½ËØÝÃ¨Ø</param>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="DataVersion">DataVersion</param>
    ''' <returns>
    ''' ³¥ÝÄØÓ°ÀÞ0
    ''' Á¼ÝÃÞ±×Ö°ÙÝ¾Á¯ÌßÖ°ÙØ³¥ÝÄØÓ°ÀÞ0
    ''' </returns>
    Public Function CopyFwk_Datalist(ByVal ToNaibuID As Integer, ByVal TableName As String, ByVal UserContext As Framework.Data.UserContextData, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer
        Dim strSQL As String
        Dim dPs As DacBase.ParameterCollection = New DacBase.ParameterCollection
        Dim cnt As Integer
        Dim iCnt As Integer
        Dim intInsCnt As Integer

        Dim oDs As DataSet

        ' °ÝÄÞ³¥ÝÄØ»Þ¯¸Ó°ÀÞ¾¯¸¾ÝÀÞ°ÀÌÞµ¸ØÝºÞÝÃßÞÝ¸
        strSQL = "SELECT * FROM " & TableName & " WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"
        ' Source rows are those of the context's JimushoID and Komonsaki.NaibuID; ToNaibuID only
        ' names the target.
        dPs.Add("@JimushoID", UserContext.JimushoID)
        dPs.Add("@NaibuID", UserContext.Komonsaki.NaibuID)

        Try
            If (con Is Nothing) Then
                oDs = MyBase.ExecSelect(strSQL, dPs, AddressOf Me.ComGetDataConverter, 0)
            Else
                oDs = MyBase.ExecSelect(con, trans, strSQL, dPs, AddressOf Me.ComGetDataConverter, 0)
            End If

            ' Return codes: -1 when the select yields no DataSet, no table, or throws (the bare
            ' Catch swallows the exception); 0 when there are no source rows, so nothing is
            ' inserted.
            If oDs Is Nothing Then
                Return -1
            End If

            If oDs.Tables.Count = 0 Then
                Return -1
            End If

            If oDs.Tables(0).Rows.Count < 1 Then
                Return 0
            End If
        Catch
            Return -1
        End Try


        Dim insertSQL As New Text.StringBuilder
        Dim insertSQL1 As New Text.StringBuilder
        Dim insertSQL2 As New Text.StringBuilder

        Dim iParams As DacBase.ParameterCollection = New DacBase.ParameterCollection

        Dim tbl As DataTable = oDs.Tables(0)
        ' Builds the column and placeholder lists from the selected table's schema, skipping
        ' RowVersion and LastUpdateTime; LastUpdateTime is appended afterwards as getdate(). Each
        ' kept column also gets a parameter named "@" plus the column name, in column order.
        For iCnt = 0 To tbl.Columns.Count() - 1 Step 1
            Dim col As DataColumn = tbl.Columns(iCnt)
            If col.ColumnName = "RowVersion" Then
                Continue For
            End If

            If col.ColumnName = "LastUpdateTime" Then
                Continue For
            End If

            If iCnt > 0 Then
                insertSQL1.Append(",")
                insertSQL2.Append(",")
            End If
            insertSQL1.Append(col.ColumnName)
            insertSQL2.Append("@" & col.ColumnName)
            iParams.Add("@" & col.ColumnName)
        Next

        insertSQL1.Append(",LastUpdateTime")
        insertSQL2.Append(",getdate()")
        ' For columns A, B and RowVersion, this yields "INSERT INTO T(A,B,LastUpdateTime)
        ' VALUES(@A,@B,getdate())".
        strSQL = "INSERT INTO " & TableName & "(" & insertSQL1.ToString & ") VALUES(" & insertSQL2.ToString & ")"

        Dim row As DataRow
        ' Every source row is inserted once. The same statement and parameter collection are
        ' reused, and each row's values overwrite the previous row's before the insert.
        For cnt = 0 To tbl.Rows.Count - 1
            row = tbl.Rows(cnt)
            Try
                ' Parameter iCnt is filled from column iCnt of the row, by position, over indices
                ' 0 to Count-4. With 10 columns that is 0 to 6, so the parameter and column orders
                ' must agree over that range.
                For iCnt = 0 To tbl.Columns.Count - 4
                    Dim col As DataColumn = tbl.Columns(iCnt)
                    ' NaibuID is the one value replaced: it takes ToNaibuID so the copies belong
                    ' to the target. Every other bound value comes unchanged from the source row.
                    If col.ColumnName = "NaibuID" Then
                        '²Ó°ÑìÉÞÞÆ¯¸»Þ¯¸¼°ÄÞ
                        iParams(iCnt).Value = ToNaibuID
                    Else
                        '²Ó°ÑìÉÞÞÆ¯¸»Þ¯¸¼°ÄÞÈ¢ÃÞÝÃÞéÃÞ¸Ø ”ÅÃÞ°ÀÞ°ÄÞ»Þ¯¸¼°ÄÞ
                        iParams(iCnt).Value = row(iCnt)
                    End If
                Next
                ' LastUpdateUserID is then set to the calling user whatever the source row held.
                ' This relies on the table having a LastUpdateUserID column.
                iParams("@LastUpdateUserID").Value = UserContext.User.UserID

                If (con Is Nothing) Then
                    ' Inserts pass DataVersion 0 whatever DataVersion argument was given.
                    intInsCnt = intInsCnt + MyBase.ExecInsert(strSQL, iParams, 0)
                Else
                    intInsCnt = intInsCnt + MyBase.ExecInsert(con, trans, strSQL, iParams, 0)
                End If
            Catch ex As Exception
                ' Unlike the select stage, an insert failure is rethrown rather than turned into
                ' -1. Within a caller's transaction, the caller can roll back earlier copies.
                Throw ex
            End Try
        Next

        ' Completion returns 0, the same value as the no-rows case; the sum in intInsCnt is not
        ' returned.
        Return 0
    End Function

    ''' <summary>
    ''' Insert T_Fwk_DatalistControl
    ''' </summary>
    ''' <param name="CsvDataTable">CSVÌß°À</param>
    ''' <param name="TableName">Insert¦°ÌÞ§¸Ä°ÌßÌ¾·Ý</param>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="DataVersion">DataVersion</param>
    ''' <returns>
    ''' Integer (insert¶Þ°ÀÍÑ)
    ''' ³¥ÝÄØÓ°ÀÞ0
    ''' Á¼ÝÃÞ±×Ö°ÙÝ¾Á¯ÌßÖ°ÙØ³¥ÝÄØÓ°ÀÞ0
    ''' </returns>
    ''' <remarks>
    ''' æ³¥ÝÄØ¶Þ°ÀÍÑOK insert¶Þ°ÀÍÑÓ°ÀÞðÁ³¥ÝÄØÓ°ÀÞ0
    ''' </remarks>
    Public Function InsertDatalistFromCSVTableAll(ByVal CsvDataTable As DataTable, ByVal TableName As String, ByVal UserContext As Framework.Data.UserContextData, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer
        Dim strSQL As String
        Dim dPs As DacBase.ParameterCollection = New DacBase.ParameterCollection
        Dim cnt As Integer
        Dim iCnt As Integer
        Dim intInsCnt As Integer

        Dim oDs As DataSet

        ' °ÝÄÞ³¥ÝÄØ»Þ¯¸Ó°ÀÞ¾¯¸¾ÝÀÞ°ÀÌÞµ¸ØÝºÞÝÃßÞÝ¸
        ' ÄÞ°À²Ä°ÙÊÞßÎßÞ²¥ÝÄØ×ºÞÝÈ×²Ó°ÑìÉÞÞÆ¯¸»Þ¯¸¼°ÄÞ¶Þ°À
        If UserContext.Komonsaki.NaibuID = -1 Then
            ' NaibuID -1 selects the whole table without a filter. Both parameters are still added
            ' below, whether or not the query uses them.
            strSQL = "SELECT * FROM " & TableName
        Else
            strSQL = "SELECT * FROM " & TableName & " WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"
        End If
        dPs.Add("@JimushoID", UserContext.JimushoID)
        dPs.Add("@NaibuID", UserContext.Komonsaki.NaibuID)

        Try
            If (con Is Nothing) Then
                oDs = MyBase.ExecSelect(strSQL, dPs, AddressOf Me.ComGetDataConverter, 0)
            Else
                oDs = MyBase.ExecSelect(con, trans, strSQL, dPs, AddressOf Me.ComGetDataConverter, 0)
            End If

            ' -1 when the select yields no DataSet, no table, or fails. Unlike CopyFwk_Datalist,
            ' an empty table is accepted, because only its columns are needed.
            If oDs Is Nothing Then
                Return -1
            End If

            If oDs.Tables.Count = 0 Then
                Return -1
            End If
        Catch
            Return -1
        End Try

        Dim insertSQL As New Text.StringBuilder
        Dim insertSQL1 As New Text.StringBuilder
        Dim insertSQL2 As New Text.StringBuilder

        Dim iParams As DacBase.ParameterCollection = New DacBase.ParameterCollection

        ' Only the schema of this table is used below; its rows are never read.
        Dim tbl As DataTable = oDs.Tables(0)
        ' Same column list as CopyFwk_Datalist: RowVersion and LastUpdateTime are left out,
        ' getdate() is appended, and there is one "@" plus name parameter per kept column.
        For iCnt = 0 To tbl.Columns.Count() - 1 Step 1
            Dim col As DataColumn = tbl.Columns(iCnt)
            If col.ColumnName = "RowVersion" Then
                Continue For
            End If

            If col.ColumnName = "LastUpdateTime" Then
                Continue For
            End If

            If iCnt > 0 Then
                insertSQL1.Append(",")
                insertSQL2.Append(",")
            End If
            insertSQL1.Append(col.ColumnName)
            insertSQL2.Append("@" & col.ColumnName)
            iParams.Add("@" & col.ColumnName)
        Next

        insertSQL1.Append(",LastUpdateTime")
        insertSQL2.Append(",getdate()")

        strSQL = "INSERT INTO " & TableName & "(" & insertSQL1.ToString & ") VALUES(" & insertSQL2.ToString & ")"

        Dim row As DataRow
        ' Row 0 of CsvDataTable is skipped; data rows start at index 1.
        For cnt = 1 To CsvDataTable.Rows.Count - 1
            row = CsvDataTable.Rows(cnt)
            Try
                ' CSVÃÞ°À±×ÃÑ°Ù®½ÄÞÕÄÞÂÞ°À²Ä°Ù»Þ¯¸¼°ÄÞÝÃÞéÃÞ¸Ø
                For iCnt = 0 To CsvDataTable.Columns.Count - 4
                    ' Any NaibuID in the file is ignored and replaced by the context's NaibuID,
                    ' which is -1 when the select ran unfiltered.
                    If iParams(iCnt).ParameterName = "@NaibuID" Then
                        ' ÄÞ°À²Ä°ÙÊÞßÎßÞ²¥ÝÄØ»Þ¯¸¼°ÄÞÕÄÞÂÞ°À²Ä°Ù²Ó°ÑìÉÞÞÆ¯¸»Þ¯¸¼°ÄÞ
                        iParams(iCnt).Value = UserContext.Komonsaki.NaibuID
                    ElseIf IsDBNull(row(iCnt)) OrElse CStr(row(iCnt)) = "" Then
                        ' NULLÄÞÂÞ°ÀÃÞ¸ØÏÉªÊÞ°ÄÞÅÐ½À=>DBNull.Value
                        iParams(iCnt).Value = DBNull.Value
                    Else
                        ' Converts the text using the type of table column iCnt. For a Decimal
                        ' column, "42" becomes 42 and "4.2" becomes 4.2.
                        iParams(iCnt).Value = ChgTypes(CStr(row(iCnt)), tbl.Columns(iCnt))
                    End If
                Next
                ' LastUpdateUserID is always the current user, overwriting anything taken from the
                ' file.
                iParams("@LastUpdateUserID").Value = UserContext.User.UserID

                If (con Is Nothing) Then
                    intInsCnt = intInsCnt + MyBase.ExecInsert(strSQL, iParams, 0)
                Else
                    intInsCnt = intInsCnt + MyBase.ExecInsert(con, trans, strSQL, iParams, 0)
                End If
            Catch
                ' Any failure on a row, including a conversion error, ends the import with -1.
                ' Rows already inserted stay unless the caller's transaction is rolled back.
                Return -1
            End Try
        Next

        ' The number of inserted rows, summed from the ExecInsert results.
        Return intInsCnt
    End Function

    ''' <summary>
    ''' Turns one CSV text value into a value of the target column's .NET type, chosen by
    ''' DataType.FullName. Without a column, or for a type not listed, the string is returned as it
    ''' is.
    ''' </summary>
    Private Function ChgTypes(ByVal pData As String, ByVal pType As DataColumn) As Object

        If pType Is Nothing Then
            Return pData
        End If

        'DBÓ°¿²Ý
        Dim strDB_Type As String = pType.DataType.FullName
        If strDB_Type = "System.String" Then   'String
            Return pData
        End If
        ' DateTime values are not parsed here; they stay strings.
        If strDB_Type = "System.DateTime" Then   'Date
            Return pData
        End If
        If strDB_Type = "System.Boolean" Then   'Boolean
            ' Only the exact text "True" gives True; "true", "TRUE" or "1" all give False.
            If pData = "True" Then
                Return True
            Else
                Return False
            End If
        End If
        If strDB_Type = "System.Int32" Then   'Integer
            ' CInt throws on non-numeric text such as "abc". InsertDatalistFromCSVTableAll turns
            ' that into -1, and PubFuncInsertCSVFile rethrows it.
            Return CInt(pData)
        End If
        If strDB_Type = "System.Decimal" Then   'Number(m,d)   Float
            ' Decimal text without a dot becomes Long ("12" gives 12); text with a dot becomes
            ' Double ("1.5" gives 1.5).
            If pData.IndexOf(".") < 0 Then
                Return CLng(pData)
            Else
                Return CDbl(pData)
            End If
        End If

        Return pData
    End Function

    ''' <summary>
    ''' SELECT table contents
    ''' </summary>
    ''' <param name="TableName">Table Name</param>
    ''' <param name="UserContext">user info.</param>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="DataVersion">DataVersion</param>
    ''' <returns>DataSet of values</returns>
    Public Function SelectFwkDataTable(ByVal TableName As String, ByVal UserContext As Framework.Data.UserContextData, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As DataSet
        Dim strSQL As String
        Dim dPs As DacBase.ParameterCollection = New DacBase.ParameterCollection


        ' Returns the rows matching the context's JimushoID and Komonsaki.NaibuID. There is no -1
        ' handling: whatever ExecSelect returns or throws goes straight to the caller.
        strSQL = "SELECT * FROM " & TableName & " WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"
        dPs.Add("@JimushoID", UserContext.JimushoID)
        dPs.Add("@NaibuID", UserContext.Komonsaki.NaibuID)

        Try
            If (con Is Nothing) Then
                Return MyBase.ExecSelect(strSQL, dPs, AddressOf Me.ComGetDataConverter, 0)
            Else
                Return MyBase.ExecSelect(con, trans, strSQL, dPs, AddressOf Me.ComGetDataConverter, 0)
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' ²Ó°ÑìÉÞÞÆÎÝ»¯¸ÝÃÞ°À¼°ÄÞ
    ''' </summary>
    ''' <param name="SubSystemID">
    ''' ±»¶ÞÙID
    ''' </param>
    ''' <param name="JimushoID">ª¯Á¼ÝID</param>
    ''' <param name="NaibuID">²Ó°ÑìÉÞÞÆÎÝ»¯¸ÝÃÞ°À¼°ÄÞ</param>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <returns>
    ''' ²Ó°ÑìÉÞÞÆÎÝ»¯¸ÝÃÞ°À¼°ÄÞ
    ''' </returns>
    ''' <remarks>
    ''' SELECTÊÞ×ÝÊ×À²ÄÞÏÐÀ°ÌÞµ¸Ø³¥ÝÄØÓÏÝÃÞ°À¼°ÄÞ
    ''' </remarks>
    Public Function GetSubSystemDataVersion(ByVal SubSystemID As String, Optional ByVal JimushoID As String = Nothing, Optional ByVal NaibuID As Integer = 0, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Integer
        Dim strSQL As String
        Dim oDs As DataSet
        Dim iParam As DacBase.ParameterCollection
        Dim intDataVersion As Integer = 0
        ' Query used when no NaibuID is given: one dataversion per JimushoID and SubSystemID.
        Dim strSQL_FWK_VersionCntrl As String = "SELECT dataversion FROM T_FwkVersionControl WHERE JimushoID = @JimushoID AND SubSystemID = @SubSystemID"
        ' Query used for a nonzero NaibuID, which narrows the lookup to that NaibuID as well.
        Dim strSQL_FWK_KomonsakiShorikbn As String = "SELECT dataversion FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID AND SubSystemID = @SubSystemID"
        Dim inParam As DacBase.ParameterCollection
        Dim strSQL_FWK As String


        ' NaibuID 0, the default, picks T_FwkVersionControl; any other value, negatives included,
        ' picks M_CmmKomonsakiShoriKbn.
        If NaibuID <> 0 Then
            strSQL_FWK = strSQL_FWK_KomonsakiShorikbn
        Else
            strSQL_FWK = strSQL_FWK_VersionCntrl
        End If

        inParam = New DacBase.ParameterCollection
        inParam.Add("@JimushoID", JimushoID)

        ' @NaibuID is added only for the query that refers to it.
        If NaibuID <> 0 Then
            inParam.Add("@NaibuID", NaibuID)
        End If

        inParam.Add("@SubSystemID", SubSystemID)

        Try
            If (con Is Nothing) Then
                oDs = MyBase.ExecSelect(strSQL_FWK, inParam, AddressOf Me.ComGetDataConverter, Nothing)
            Else
                oDs = MyBase.ExecSelect(con, trans, strSQL_FWK, inParam, AddressOf Me.ComGetDataConverter, Nothing)
            End If

            ' The first column of the first row is the version, and no row leaves the result at 0,
            ' as for an unknown SubSystemID. The assignment converts implicitly to Integer, so a
            ' NULL dataversion would throw and be rethrown.
            If Not oDs Is Nothing AndAlso oDs.Tables.Count > 0 AndAlso oDs.Tables(0).Rows.Count > 0 Then
                intDataVersion = oDs.Tables(0).Rows(0).Item(0)
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return intDataVersion
    End Function


    ''' <summary>
    ''' Builds a new DataSet holding one empty table named "GetDataTable". Every ExecSelect call in
    ''' this class passes this function by AddressOf.
    ''' </summary>
    Private Function ComGetDataConverter() As DataSet
        Dim oDs As DataSet
        oDs = New DataSet()
        oDs.Tables.Add("GetDataTable")
        Return oDs
    End Function

    ''' <summary>
    ''' CSV Table Insert
    ''' </summary>
    ''' <param name="ArgObjCsvDT">CSV table (row 0: column names)</param>
    ''' <param name="ArgStrTableName">Table Name</param>
    ''' <param name="ArgObjNaibuID">NaibuID list</param>
    ''' <param name="ArgObjUserContext">user info.</param>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="DataVersion">DataVersion</param>
    Public Function PubFuncInsertCSVFile(ByVal ArgObjCsvDT As DataTable, ByVal ArgStrTableName As String, ByVal ArgObjNaibuID() As String, ByVal ArgObjUserContext As Framework.Data.UserContextData, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As String
        Dim intInsCnt As Integer
        Dim strRtn As String
        Dim blnExistf As Boolean
        Dim intcnt As Integer
        Dim col As DataColumn
        Dim oDs As DataSet
        Dim row As DataRow
        Dim tbl As DataTable
        Dim dPs As DacBase.ParameterCollection = New DacBase.ParameterCollection
        Dim strSQL As String
        Dim iCnt As Integer
        Dim cnt As Integer
        Dim insertSQL1 As Text.StringBuilder
        Dim insertSQL2 As Text.StringBuilder
        Dim iParams As DacBase.ParameterCollection
        Dim pCnt As Integer

        Try
            ' The select supplies the target table's columns. It is filtered the way
            ' DeleteFwk_Datalist builds its WHERE: by JimushoID when that column exists, and by
            ' the NaibuID list when one is given.
            strSQL = "SELECT * FROM " & ArgStrTableName
            blnExistf = PrvFuncExistField(ArgStrTableName, "JimushoID")
            If blnExistf Then
                strSQL += " where jimushoid = @jimushoid "
                dPs.Add("@JimushoID", ArgObjUserContext.JimushoID)
            End If

            If ArgObjNaibuID Is Nothing Then
            ElseIf Trim(ArgObjNaibuID(0)) = "" Then
            Else
                If blnExistf = False Then
                    strSQL += " where NaibuId IN("
                Else
                    strSQL += " AND NaibuId IN("
                End If

                ' Each element is converted with CLng and written into the text, so {"3","17"}
                ' gives "NaibuId IN(3,17)" and a non-numeric element throws.
                For intcnt = 0 To ArgObjNaibuID.Length - 1
                    If intcnt = ArgObjNaibuID.Length - 1 Then
                        strSQL = strSQL & CLng(ArgObjNaibuID(intcnt)) & ")"
                    Else
                        strSQL = strSQL & CLng(ArgObjNaibuID(intcnt)) & ","
                    End If
                Next
            End If

            If (con Is Nothing) Then
                oDs = MyBase.ExecSelect(strSQL, dPs, AddressOf Me.ComGetDataConverter, 0)
            Else
                oDs = MyBase.ExecSelect(con, trans, strSQL, dPs, AddressOf Me.ComGetDataConverter, 0)
            End If

            ' These early exits return strRtn, which nothing assigns, so the caller receives
            ' Nothing rather than a count.
            If oDs Is Nothing Then
                Return strRtn
            End If

            If oDs.Tables.Count = 0 Then
                Return strRtn
            End If

            insertSQL1 = New Text.StringBuilder
            insertSQL2 = New Text.StringBuilder

            iParams = New DacBase.ParameterCollection

            tbl = oDs.Tables(0)
            For iCnt = 0 To tbl.Columns.Count - 1
                col = tbl.Columns(iCnt)
                ' Skips RowVersion and LastUpdateTime after trimming and upper-casing, so the
                ' match ignores case, unlike the exact comparison in the other two methods.
                If Not Trim(UCase(col.ColumnName)) = "ROWVERSION" And Not Trim(UCase(col.ColumnName)) = "LASTUPDATETIME" Then
                    If iCnt > 0 Then
                        insertSQL1.Append(",")
                        insertSQL2.Append(",")
                    End If
                    insertSQL1.Append(col.ColumnName)
                    insertSQL2.Append("@" & col.ColumnName)
                    iParams.Add("@" & col.ColumnName)
                End If
            Next

            insertSQL1.Append(",LastUpdateTime")
            insertSQL2.Append(",getdate()")

            strSQL = "INSERT INTO " & ArgStrTableName & "(" & insertSQL1.ToString & ") VALUES(" & insertSQL2.ToString & ")"

            ' Row 0 holds the CSV column names and is used only for matching; data rows start at
            ' 1.
            For cnt = 1 To ArgObjCsvDT.Rows.Count - 1
                row = ArgObjCsvDT.Rows(cnt)

                ' Every parameter is reset to DBNull first. A table column with no matching CSV
                ' header is inserted as NULL, and no value carries over from the previous row.
                For pCnt = 0 To iParams.Length - 1
                    iParams(pCnt).Value = DBNull.Value
                Next

                ' Header cells are matched to parameters by trimmed, upper-cased name, so column
                ' order in the file does not matter: header " naibuid " matches "@NaibuID".
                ' Headers with no table column are ignored. Only CSV columns 0 through Count-4 are
                ' examined.
                For iCnt = 0 To ArgObjCsvDT.Columns.Count - 4
                    For pCnt = 0 To iParams.Length - 1
                        If "@" & Trim(UCase(CStr(ArgObjCsvDT.Rows(0)(iCnt)))) = Trim(UCase(iParams(pCnt).ParameterName)) Then
                            ' Substring(1) drops the "@" to find the table column whose type
                            ' drives ChgTypes. Unlike InsertDatalistFromCSVTableAll, NaibuID comes
                            ' from the file, and empty cells go to ChgTypes instead of becoming
                            ' DBNull.
                            iParams(pCnt).Value = ChgTypes(CStr(row(iCnt)), tbl.Columns(iParams(pCnt).ParameterName.Substring(1)))
                        End If
                    Next
                Next
                ' The current user then overwrites any LastUpdateUserID read from the file.
                iParams("@LastUpdateUserID").Value = ArgObjUserContext.User.UserID

                ' Each row is inserted separately with DataVersion 0. A failure propagates through
                ' the rethrow, and rows inserted earlier stay unless the caller's transaction is
                ' rolled back.
                If (con Is Nothing) Then
                    intInsCnt = intInsCnt + MyBase.ExecInsert(strSQL, iParams, 0)
                Else
                    intInsCnt = intInsCnt + MyBase.ExecInsert(con, trans, strSQL, iParams, 0)
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

        ' The total of the ExecInsert results, returned as a string.
        Return CStr(intInsCnt)
    End Function

    ''' <summary>
    ''' Delete table data
    ''' </summary>
    ''' <param name="JimushoIDKey">JimushoID</param>
    ''' <param name="SubSystemIDKey">SubSystemID</param>
    ''' <param name="DataVersionKey">DataVersion key</param>
    ''' <param name="TableName">Table Name</param>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="DataVersion">DataVersion</param>
    ''' <returns>"SUCCESS"</returns>
    Public Function DeleteTableData(ByVal JimushoIDKey As String, ByVal SubSystemIDKey As String, ByVal DataVersionKey As Integer, ByVal TableName As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As String
        Dim strRtn As String
        Dim blnExistf As Boolean
        Dim dPs As DacBase.ParameterCollection
        Dim strSQL As String
        Dim strWhere As String = ""

        dPs = New DacBase.ParameterCollection
        ' The WHERE clause is built separately in strWhere, so each condition starts with "where"
        ' or "and" depending on whether one came before.
        strSQL = "Delete " & TableName

        ' Three sp_columns lookups, each on its own connection, decide which of the JimushoID,
        ' SubSystemID and DataVersion filters apply. With all three columns present, the text is
        ' "Delete T where JimushoID = @jimushoid and SubSystemID = @subsystemid and DataVersion =
        ' @dataversion ".
        blnExistf = PrvFuncExistField(TableName, "JimushoID")
        If blnExistf Then
            strWhere = " where JimushoID = @jimushoid "
            dPs.Add("@jimushoID", JimushoIDKey)
        End If

        blnExistf = PrvFuncExistField(TableName, "SubSystemID")
        If blnExistf Then
            If strWhere.Length = 0 Then
                strWhere = " where SubSystemID = @subsystemid "
            Else
                strWhere += " and SubSystemID = @subsystemid "
            End If
            dPs.Add("@subsystemid", SubSystemIDKey)
        End If

        blnExistf = PrvFuncExistField(TableName, "DataVersion")
        If blnExistf Then
            If strWhere.Length = 0 Then
                strWhere = " where DataVersion = @dataversion "
            Else
                strWhere += " and DataVersion = @dataversion "
            End If
            dPs.Add("@dataversion", DataVersionKey)
        End If

        ' If the table has none of the three columns, strWhere stays empty and the statement
        ' covers every row.
        strSQL += strWhere

        Try
            If con Is Nothing Then
                ' The deleted-row count is discarded; the method reports only success.
                MyBase.ExecDelete(strSQL, dPs, DataVersion)
            Else
                MyBase.ExecDelete(con, trans, strSQL, dPs, DataVersion)
            End If
            ' "SUCCESS" is set only after the delete returns. On any exception it is rethrown and
            ' nothing is returned.
            strRtn = "SUCCESS"
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

        Return strRtn
    End Function

End Class
