Imports System.Data.SqlClient
Imports System.Text
Imports System.Text.RegularExpressions

Namespace DataAccess

    ''' <summary>
    ''' Base of every data access class. Runs the SQL the subclass gives, as given, with its
    ''' parameters; on the caller's connection and transaction when it passes them, otherwise on
    ''' a connection of its own to Pap05DB that is opened and closed around the one statement.
    ''' The data version argument of every Exec method is accepted and not used.
    ''' SqlException is not wrapped: the subclasses catch it themselves.
    ''' </summary>
    Public Class DacBase

        ''' <summary>
        ''' The setting name of the database used when a call passes no connection. It is also the
        ''' key for the command timeout of every command this class builds, including the restore
        ''' command.
        ''' </summary>
        Private Const DefaultDB As String = "Pap05DB"

        ''' <summary>Supplies the empty (typed) DataSet that ExecSelect fills.</summary>
        Public Delegate Function GetDataSet() As DataSet

        ''' <summary>Converts the current row of a reader into one element of ExecSelect's list.</summary>
        Public Delegate Function GetRowData(ByVal reader As SqlDataReader) As Object

        ''' <summary>The parameters of one statement, looked up by name without regard to case.</summary>
        Public Class ParameterCollection
            ''' <summary>
            ''' The parameters are kept in the order they were added. The integer indexer and
            ''' GetSelectSQL's WHERE clause follow that order. Duplicate names are not rejected, so
            ''' a lookup by name returns the first match.
            ''' </summary>
            Private ReadOnly list As New List(Of SqlParameter)

            ''' <summary>A parameter without type or value; its Value is set later.</summary>
            Public Function Add(ByVal name As String) As SqlParameter
                Return AddParameter(New SqlParameter With {.ParameterName = name})
            End Function

            ''' <summary>
            ''' SqlParameter(name, value) infers the SqlDbType from the value's runtime type. A
            ''' Nothing value is turned into DBNull only later, when CopyTo puts the parameter on a
            ''' command.
            ''' </summary>
            Public Function Add(ByVal name As String, ByVal value As Object) As SqlParameter
                Return AddParameter(New SqlParameter(name, value))
            End Function

            Public Function Add(ByVal name As String, ByVal type As SqlDbType) As SqlParameter
                Return AddParameter(New SqlParameter(name, type))
            End Function

            Public Function Add(ByVal name As String, ByVal type As SqlDbType, ByVal size As Integer) As SqlParameter
                Return AddParameter(New SqlParameter(name, type, size))
            End Function

            ''' <summary>
            ''' Every Add overload ends here, so the object returned is the one stored. Setting its
            ''' Value afterwards changes what the next command receives.
            ''' </summary>
            Private Function AddParameter(ByVal p As SqlParameter) As SqlParameter
                list.Add(p)
                Return p
            End Function

            Default Public ReadOnly Property Item(ByVal name As String) As SqlParameter
                Get
                    Return Find(name)
                End Get
            End Property

            ''' <summary>
            ''' Positional access with List semantics: an index outside 0 to Length - 1 throws
            ''' ArgumentOutOfRangeException.
            ''' </summary>
            Default Public ReadOnly Property Item(ByVal index As Integer) As SqlParameter
                Get
                    Return list(index)
                End Get
            End Property

            ''' <summary>
            ''' Same lookup as the default name indexer, for callers that use the named property
            ''' form.
            ''' </summary>
            Public ReadOnly Property Items(ByVal name As String) As SqlParameter
                Get
                    Return Find(name)
                End Get
            End Property

            Public ReadOnly Property Length() As Integer
                Get
                    Return list.Count
                End Get
            End Property

            ''' <summary>
            ''' Empties the collection so the same instance can be refilled for another statement.
            ''' </summary>
            Public Sub Clear()
                list.Clear()
            End Sub

            Private Function Find(ByVal name As String) As SqlParameter
                ' "@NaibuID" and "NaibuID" both give the key "NaibuID". Stored names are trimmed
                ' the same way before the case-insensitive comparison.
                Dim key As String = name.TrimStart("@"c)
                For Each p As SqlParameter In list
                    If String.Compare(p.ParameterName.TrimStart("@"c), key, StringComparison.OrdinalIgnoreCase) = 0 Then
                        Return p
                    End If
                Next
                ' A missing name is an error for the caller; Find has no Nothing result.
                Throw New IndexOutOfRangeException("Parameter not found: " & name)
            End Function

            ''' <summary>Fresh copies for one command, named as the SQL spells them.</summary>
            Friend Sub CopyTo(ByVal cmd As SqlCommand)
                For Each p As SqlParameter In list
                    ' The clone has the same type, size, direction and value, but it does not
                    ' belong to any SqlParameterCollection yet. ADO.NET rejects a parameter
                    ' already held by another command's collection, so the stored objects could
                    ' not be added to a second command when the same collection is run twice.
                    Dim c As SqlParameter = CType(CType(p, ICloneable).Clone(), SqlParameter)
                    ' The clone takes the name as the SQL text spells it; the stored parameter
                    ' keeps its own name.
                    c.ParameterName = BindName(cmd.CommandText, p.ParameterName)
                    ' A parameter made by Add(name) has Value Nothing, and SqlClient treats that
                    ' as not supplied. DBNull sends SQL NULL instead.
                    If c.Value Is Nothing Then c.Value = DBNull.Value
                    cmd.Parameters.Add(c)
                Next
            End Sub

            Private Shared Function BindName(ByVal sql As String, ByVal name As String) As String
                ' A missing "@" is added, so "JimushoID" and "@JimushoID" are searched the same
                ' way.
                Dim n As String = If(name.StartsWith("@"), name, "@" & name)
                ' The search ignores case and treats the name literally. The lookahead stops
                ' "@Naibu" from matching inside "@NaibuID". Example: for "... WHERE x =
                ' @jimushoID" the name "@JimushoID" is bound as "@jimushoID". When the name does
                ' not occur in the text, the "@"-prefixed name is used unchanged.
                Dim m As Match = Regex.Match(sql, Regex.Escape(n) & "(?![\w@#$])", RegexOptions.IgnoreCase)
                Return If(m.Success, m.Value, n)
            End Function
        End Class

        Public Sub New()
        End Sub

#Region "Codes of the finance (Zai) data check"
        ''' <summary>Processing kinds of the finance journal read (CmmZaimuCheckDac.GetZaiSwkDenpyo).</summary>
        Protected NotInheritable Class uc_ShoriKbnZaimu
            Public Const GetKeikokuLst As Integer = 1
            Public Const GetBasic As Integer = 2
        End Class

        ''' <summary>Closing kinds of the check data: current-term, opening and consolidated data.</summary>
        Protected NotInheritable Class uc_KessanKbn
            Public Const JikikessanData As String = "0"
            Public Const KibanData As String = "1"
            Public Const SyukeiData As String = "2"
        End Class

        ''' <summary>Start kind of the journal range: closing entries only.</summary>
        Protected NotInheritable Class uc_SwkStartKbn
            Public Const KessanOnly As String = "2"
        End Class

        ''' <summary>End kind of the journal range: closing entries only.</summary>
        Protected NotInheritable Class uc_SwkEndKbn
            Public Const KessanOnly As String = "2"
        End Class
#End Region

        ''' <summary>My Number values as this program stores them: kept as given, so "decoding" returns the text itself.</summary>
        Protected NotInheritable Class MyNumber
            Public Shared Function NumberDecoder(ByVal value As String) As String
                ' Nothing comes back as an empty string, so callers can use the result without a
                ' null check.
                Return If(value, String.Empty)
            End Function
        End Class

#Region "ExecSelect"
        Protected Function ExecSelect(ByVal sql As String, ByVal params As ParameterCollection, ByVal converter As GetDataSet, Optional ByVal dataVersion As Integer = 0) As DataSet
            Return ExecSelect(Nothing, Nothing, sql, params, converter, dataVersion)
        End Function

        Protected Function ExecSelect(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal sql As String, ByVal params As ParameterCollection, ByVal converter As GetDataSet, Optional ByVal dataVersion As Integer = 0) As DataSet
            ' The converter may be Nothing, as callers pass CType(Nothing, GetDataSet), or it may
            ' return Nothing. Both cases fall back to an untyped DataSet.
            Dim ds As DataSet = If(converter Is Nothing, Nothing, converter())
            If ds Is Nothing Then ds = New DataSet()
            ' A DataSet with no tables gets one named "Table". The first result set then has a
            ' target, and callers can read ds.Tables(0) even when no rows came back.
            If ds.Tables.Count = 0 Then ds.Tables.Add("Table")
            Run(con, trans, CommandType.Text, sql, params,
                Function(cmd)
                    Using da As New SqlDataAdapter(cmd)
                        ' Result set n goes to the DataSet's table n.
                        For i As Integer = 0 To ds.Tables.Count - 1
                            ' SqlDataAdapter names result sets "Table", "Table1", "Table2", and so
                            ' on. Mapping them onto the existing tables makes Fill append into the
                            ' converter's tables in order. Example: a converter table
                            ' "KomonsakiList" receives the rows of the first SELECT. Result sets
                            ' beyond the table count are not mapped and are added as new tables.
                            da.TableMappings.Add(If(i = 0, "Table", "Table" & i.ToString()), ds.Tables(i).TableName)
                        Next
                        ' Fill's row count becomes Run's result but is not used. The filled
                        ' DataSet is what the caller gets.
                        Return da.Fill(ds)
                    End Using
                End Function)
            Return ds
        End Function

        ''' <summary>One element per row read, made by the converter.</summary>
        Protected Function ExecSelect(ByVal sql As String, ByVal params As ParameterCollection, ByVal converter As GetRowData, Optional ByVal dataVersion As Integer = 0) As ArrayList
            Return ExecSelect(Nothing, Nothing, sql, params, converter, dataVersion)
        End Function

        Protected Function ExecSelect(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal sql As String, ByVal params As ParameterCollection, ByVal converter As GetRowData, Optional ByVal dataVersion As Integer = 0) As ArrayList
            ' The list is built while the reader is open. The converter must copy values out of
            ' the reader, because the reader is closed before the list is returned.
            Return Run(con, trans, CommandType.Text, sql, params,
                Function(cmd)
                    Dim list As New ArrayList
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        While reader.Read()
                            ' Each row read adds one element, including Nothing if the converter
                            ' returns it. A query with no rows yields an empty list.
                            list.Add(converter(reader))
                        End While
                    End Using
                    Return list
                End Function)
        End Function
#End Region

#Region "ExecInsert / ExecUpdate / ExecDelete"
        Protected Function ExecInsert(ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Integer
            Return ExecNonQuery(Nothing, Nothing, CommandType.Text, sql, params)
        End Function

        Protected Function ExecInsert(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Integer
            Return ExecNonQuery(con, trans, CommandType.Text, sql, params)
        End Function

        ''' <summary>Inserts every row of ds.Tables(srcTable) into dstTable (RowVersion left out).</summary>
        Protected Function ExecInsert(ByVal ds As DataSet, ByVal srcTable As String, ByVal dstTable As String, Optional ByVal dataVersion As Integer = 0) As Integer
            Return ExecInsert(ds, srcTable, dstTable, Nothing, Nothing, dataVersion)
        End Function

        Protected Function ExecInsert(ByVal ds As DataSet, ByVal srcTable As String, ByVal dstTable As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, Optional ByVal dataVersion As Integer = 0) As Integer
            ' Only the named source table is written. Its rows are read directly, and their
            ' RowState is not changed afterwards.
            Dim table As DataTable = ds.Tables(srcTable)
            Dim cols As New List(Of DataColumn)
            For Each c As DataColumn In table.Columns
                ' A RowVersion column, in any letter case, is left out because SQL Server
                ' generates rowversion values and rejects explicit ones on insert.
                If Not IsRowVersion(c.ColumnName) Then cols.Add(c)
            Next
            ' Example: columns JimushoID, Name and RowVersion with dstTable "M_X" give "INSERT
            ' INTO M_X (JimushoID, Name) VALUES (@JimushoID, @Name)".
            Dim sql As String = "INSERT INTO " & dstTable & " (" &
                String.Join(", ", cols.Select(Function(c) c.ColumnName)) & ") VALUES (" &
                String.Join(", ", cols.Select(Function(c) "@" & c.ColumnName)) & ")"
            ' One command is reused for every row, on the caller's connection and transaction when
            ' both are passed. Without a transaction, rows inserted before a failing row stay in
            ' the table.
            Return Run(con, trans, CommandType.Text, sql, Nothing,
                Function(cmd)
                    Dim count As Integer = 0
                    For Each row As DataRow In table.Rows
                        ' Values of deleted rows cannot be read. Added, Modified and Unchanged
                        ' rows are all inserted.
                        If row.RowState = DataRowState.Deleted Then Continue For
                        ' Clearing per row leaves each ExecuteNonQuery with only the current row's
                        ' values.
                        cmd.Parameters.Clear()
                        For Each c As DataColumn In cols
                            Dim p As SqlParameter = cmd.Parameters.AddWithValue("@" & c.ColumnName, row(c))
                            ' AddWithValue infers a character type for a DBNull cell, and SQL
                            ' Server does not implicitly convert that to a binary column. Forcing
                            ' VarBinary keeps NULL bytes inserts working.
                            If c.DataType Is GetType(Byte()) Then p.SqlDbType = SqlDbType.VarBinary
                        Next
                        ' The affected counts are summed. Example: three rows that each insert one
                        ' row give 3.
                        count += cmd.ExecuteNonQuery()
                    Next
                    Return count
                End Function)
        End Function

        Protected Function ExecUpdate(ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Integer
            Return ExecNonQuery(Nothing, Nothing, CommandType.Text, sql, params)
        End Function

        Protected Function ExecUpdate(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Integer
            Return ExecNonQuery(con, trans, CommandType.Text, sql, params)
        End Function

        ''' <summary>
        ''' With CommandType.StoredProcedure, sql is the procedure name. BindName finds no parameter
        ''' names in that text, so the parameters keep their given spelling with an "@" added.
        ''' </summary>
        Protected Function ExecUpdate(ByVal type As CommandType, ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Integer
            Return ExecNonQuery(Nothing, Nothing, type, sql, params)
        End Function

        Protected Function ExecUpdate(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal type As CommandType, ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Integer
            Return ExecNonQuery(con, trans, type, sql, params)
        End Function

        Protected Function ExecDelete(ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Integer
            Return ExecNonQuery(Nothing, Nothing, CommandType.Text, sql, params)
        End Function

        Protected Function ExecDelete(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Integer
            Return ExecNonQuery(con, trans, CommandType.Text, sql, params)
        End Function
#End Region

#Region "ExecScalar"
        Protected Function ExecScalar(ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Object
            Return ExecScalar(Nothing, Nothing, sql, params, dataVersion)
        End Function

        Protected Function ExecScalar(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal sql As String, ByVal params As ParameterCollection, Optional ByVal dataVersion As Integer = 0) As Object
            ' ExecuteScalar gives the first column of the first row. The result is Nothing when
            ' there are no rows and DBNull when the value is NULL, so callers test for both.
            Return Run(con, trans, CommandType.Text, sql, params, Function(cmd) cmd.ExecuteScalar())
        End Function
#End Region

#Region "SQL builders"
        ''' <summary>SELECT of the typed table's columns (or *), WHERE column = @column for each parameter.</summary>
        Protected Function GetSelectSQL(ByVal ds As DataSet, ByVal params As ParameterCollection, ByVal tableName As String) As String
            ' "*" is used when there is no DataSet, the table is not in it, or it has no columns.
            Dim cols As String = "*"
            If ds IsNot Nothing AndAlso ds.Tables.Contains(tableName) AndAlso ds.Tables(tableName).Columns.Count > 0 Then
                cols = String.Join(", ", ds.Tables(tableName).Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
            End If
            Dim sql As New StringBuilder("SELECT " & cols & " FROM " & tableName)
            If params IsNot Nothing Then
                ' Each parameter adds one equality in addition order. Example: @JimushoID and
                ' @NaibuID with table "M_X" give "SELECT * FROM M_X WHERE JimushoID = @JimushoID
                ' AND NaibuID = @NaibuID".
                For i As Integer = 0 To params.Length - 1
                    Dim name As String = params(i).ParameterName.TrimStart("@"c)
                    sql.Append(If(i = 0, " WHERE ", " AND ")).Append(name).Append(" = @").Append(name)
                Next
            End If
            Return sql.ToString()
        End Function

        ''' <summary>INSERT of the table's columns as @parameters; LastUpdateTime is GETDATE(), RowVersion left out.</summary>
        Protected Function GetInsertSQL(ByVal ds As DataSet, ByVal tableName As String) As String
            ' When tableName is not a table of the DataSet, the first table supplies the columns,
            ' but the statement still targets tableName.
            Dim table As DataTable = If(ds.Tables.Contains(tableName), ds.Tables(tableName), ds.Tables(0))
            Dim names As New List(Of String)
            Dim values As New List(Of String)
            For Each c As DataColumn In table.Columns
                If IsRowVersion(c.ColumnName) Then Continue For
                names.Add(c.ColumnName)
                ' LastUpdateTime, in any letter case, takes the server's time, so callers need not
                ' set a parameter for it. Example: columns ID and LastUpdateTime give VALUES (@ID,
                ' GETDATE()).
                values.Add(If(String.Compare(c.ColumnName, "LastUpdateTime", True) = 0, "GETDATE()", "@" & c.ColumnName))
            Next
            Return "INSERT INTO " & tableName & " (" & String.Join(", ", names) & ") VALUES (" & String.Join(", ", values) & ")"
        End Function

        ''' <summary>"@" + each column name of the table (the first when tableName is empty); RowVersion only when asked.</summary>
        Protected Function GetColumnInfos(ByVal ds As DataSet, ByVal withRowVersion As Boolean, ByVal tableName As String) As ArrayList
            ' An empty or Nothing tableName picks the first table.
            Dim table As DataTable = If(String.IsNullOrEmpty(tableName), ds.Tables(0), ds.Tables(tableName))
            Dim list As New ArrayList
            For Each c As DataColumn In table.Columns
                If withRowVersion OrElse Not IsRowVersion(c.ColumnName) Then list.Add("@" & c.ColumnName)
            Next
            Return list
        End Function
#End Region

#Region "Restore into a temporary database"
        ''' <summary>
        ''' Restores the backup file into the temporary database tempDBName (replacing it), on the
        ''' given connection to the live database srcDBName; opens and closes the connection when
        ''' it is not open. Used by the backup screens through CmmDataBaseBackupRestoreDeleteDac.
        ''' </summary>
        Public Function TempDBRestore(ByVal con As SqlConnection, ByVal srcDBName As String, ByVal tempDBName As String, ByVal path As String) As Boolean
            ' The connection is opened only when it is not open yet, and only then closed in
            ' Finally. A connection the caller already opened stays open.
            Dim own As Boolean = con.State <> ConnectionState.Open
            If own Then con.Open()
            Try
                ' RESTORE takes no parameter for the database name, so the name goes into the text
                ' in brackets with "]" doubled, keeping it one identifier. The file path is a
                ' parameter. WITH REPLACE overwrites a database of that name.
                Using cmd As New SqlCommand("RESTORE DATABASE [" & tempDBName.Replace("]", "]]") & "] FROM DISK = @Path WITH REPLACE", con)
                    cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout(DefaultDB)
                    cmd.Parameters.AddWithValue("@Path", path)
                    cmd.ExecuteNonQuery()
                End Using
                ' True is returned only after the restore statement finishes. A failing restore
                ' throws SqlException rather than returning False.
                Return True
            Finally
                If own Then con.Close()
            End Try
        End Function

        ''' <summary>TempDBRestore for the My Number database (NMDB into NMTempDB).</summary>
        Public Function TempDBRestoreMyNumber(ByVal con As SqlConnection, ByVal srcDBName As String, ByVal tempDBName As String, ByVal path As String) As Boolean
            ' All four arguments are passed on unchanged, so the restore runs exactly as
            ' TempDBRestore does.
            Return TempDBRestore(con, srcDBName, tempDBName, path)
        End Function
#End Region

#Region "Helpers"
        Private Shared Function IsRowVersion(ByVal name As String) As Boolean
            Return String.Compare(name, "RowVersion", True) = 0
        End Function

        Private Function ExecNonQuery(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal type As CommandType, ByVal sql As String, ByVal params As ParameterCollection) As Integer
            ' The result is the affected row count. When the batch or procedure sets NOCOUNT ON,
            ' ExecuteNonQuery returns -1 instead.
            Return Run(con, trans, type, sql, params, Function(cmd) cmd.ExecuteNonQuery())
        End Function

        ''' <summary>Runs work on a command for sql; opens and closes a Pap05DB connection when con is Nothing.</summary>
        Private Function Run(Of T)(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal type As CommandType, ByVal sql As String, ByVal params As ParameterCollection, ByVal work As Func(Of SqlCommand, T)) As T
            ' Run owns the connection only when the caller passed none. A caller's connection is
            ' assumed to be open already.
            Dim own As Boolean = con Is Nothing
            If own Then
                con = Connection.Create(DefaultDB)
                con.Open()
                ' A transaction passed without a connection belongs to some other connection and
                ' cannot be used on the new one, so it is dropped.
                trans = Nothing
            End If
            Try
                Using cmd As New SqlCommand(sql, con, trans)
                    cmd.CommandType = type
                    cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout(DefaultDB)
                    If params IsNot Nothing Then params.CopyTo(cmd)
                    ' The work runs inside the Using block, so every caller materializes its
                    ' result (filled DataSet, list or scalar) before the command is disposed.
                    Return work(cmd)
                End Using
            Finally
                ' An owned connection is closed even when the work throws. The exception itself
                ' still reaches the caller.
                If own Then con.Close()
            End Try
        End Function
#End Region

    End Class

End Namespace
