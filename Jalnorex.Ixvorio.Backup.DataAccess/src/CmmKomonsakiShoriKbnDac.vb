' Reads and writes rows of M_CmmKomonsakiShoriKbn, whose rows are keyed by JimushoID, NaibuID and
' SubSystemID. Callers either pass their own SqlConnection and SqlTransaction or leave the
' connection as Nothing. Each public method fills a DacBase.ParameterCollection and takes one of
' the SQL constants below, or builds the SQL from its inputs. It then calls the inherited
' ExecSelect, ExecInsert, ExecUpdate or ExecDelete overload that matches whether a connection was
' given. Select methods hand KomonsakiShiriKbnConverter to ExecSelect.
' InsertBlankCmmKomonsakiShoriKbn must run its INSERT before its follow-up UPDATE, and
' InsertCopyCmmKomonsakiShoriKbn needs a source row under the caller's own NaibuID.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data

<ClassVersion("1.0.1")>
Public Class CmmKomonsakiShoriKbnDac
    Inherits DacBase

#Region "定数"
    ''' <summary>
    ''' コントロールマスタから検索
    ''' </summary>
    ''' <remarks></remarks>
    Private Const SQL_SELECT_KOMONSAKISHORIKBNCONTROL As String = _
    " select " & _
    " JimushoID" & _
    ",NaibuID" & _
    ",SubSystemID" & _
    ",SubSystemUseFlg" & _
    ",FromJigyoNendo" & _
    ",ToJigyoNendo" & _
    ",DataVersion" & _
    ",ShorijokyoKbn" & _
    ",ConvertKbn" & _
    ",RowVersion" & _
    ",LastUpdateUserID" & _
    ",LastUpdateTime" & _
    " from M_CmmKomonsakiShoriKbn " & _
    " where jimushoid = @jimushoid " & _
    "   and naibuid = @naibuid "

    ''' <summary>
    ''' コントロールマスタから検索（連続）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const SQL_SELECT_KOMONSAKISHORIKBNCONTROLARRAY As String = _
    " select " & _
    " a.JimushoID as JimushoID" & _
    ",a.NaibuID as NaibuID" & _
    ",SubSystemID" & _
    ",SubSystemUseFlg" & _
    ",a.FromJigyoNendo as FromJigyoNendo" & _
    ",a.ToJigyoNendo as ToJigyoNendo" & _
    ",DataVersion" & _
    ",ShorijokyoKbn" & _
    ",ConvertKbn" & _
    " from M_CmmKomonsakiShoriKbn as a, M_CmmKomonsakiInfo as b " & _
    " where a.jimushoid = @jimushoid " & _
    " AND a.jimushoid = b.jimushoid " & _
    " AND a.naibuid = b.naibuid " & _
    " AND SubSystemUseFlg <> 0 "
    ''' <summary>
    ''' ''' コントロールマスタに挿入
    ''' </summary>
    ''' <remarks></remarks>
    Private Const SQL_INSERT_KOMONSAKISHORIKBNCONTROL As String = _
        "insert M_CmmKomonsakiShoriKbn ( " & _
        "   JimushoID" & _
        ",NaibuID" & _
        ",SubSystemID" & _
        ",SubSystemUseFlg" & _
        ",FromJigyoNendo" & _
        ",ToJigyoNendo" & _
        ",DataVersion" & _
        ",ShorijokyoKbn" & _
        ",ConvertKbn" & _
        ",LastUpdateUserID" & _
        ",LastUpdateTime" & _
        ") values(" & _
        " @JimushoID" & _
        ",@NaibuID" & _
        ",@SubSystemID" & _
        ",@SubSystemUseFlg" & _
        ",@FromJigyoNendo" & _
        ",@ToJigyoNendo" & _
        ",@DataVersion" & _
        ",@ShorijokyoKbn" & _
        ",@ConvertKbn" & _
        ",@LastUpdateUserID" & _
        ",getdate()" & _
        " )"

    ''' <summary>
    ''' コントロールマスタを更新
    ''' </summary>
    ''' <remarks></remarks>
    Private Const SQL_UPDATE_KOMONSAKISHORIKBNCONTROL As String = _
        "update M_CmmKomonsakiShoriKbn " & _
        " SET " & _
        " SubSystemUseFlg = @SubSystemUseFlg" & _
        ",FromJigyoNendo = @FromJigyoNendo" & _
        ",ToJigyoNendo = @ToJigyoNendo" & _
        ",DataVersion = @DataVersion" & _
        ",ShorijokyoKbn = @ShorijokyoKbn" & _
        ",ConvertKbn = @ConvertKbn" & _
        ",LastUpdateUserID = @LastUpdateUserID" & _
        ",LastUpdateTime = getdate()" & _
        " Where " & _
        " JimushoID = @JimushoID" & _
        " AND NaibuID = @NaibuID" & _
        " AND SubSystemID = @SubSystemID "

    ''' <summary>
    ''' コントロールマスタから削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Const SQL_DELETE_KOMONSAKISHORIKBNCONTROL As String = _
        " delete M_CmmKomonsakiShoriKbn " & _
        " where jimushoid = @jimushoid " & _
        "   and naibuid = @naibuid " & _
        "   and SubSystemID = @SubSystemID "

    ''' <summary>
    ''' サブシステム利用フラグコントロール検索（返却値 = SubSystemUseFlg,DataVersion）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const SQL_SELECT_SUBSYSTEMUSEFLGCONTROL As String = _
     " select " & _
     " SubSystemUseFlg" & _
     ",DataVersion" & _
     " from M_CmmKomonsakiShoriKbn " & _
     " where jimushoid = @jimushoid " & _
     "   and naibuid = @naibuid " & _
     "   and SubsystemID = @subsystemid "

    ''' <summary>
    ''' 処理可能区分情報にサブシステム情報を追加
    ''' </summary>
    ''' <remarks></remarks>
    Private Const SQL_INSERT_BLANK_KOMONSAKISHORIKBN As String = _
    " INSERT INTO M_CmmKomonsakiShoriKbn" _
    & "(" _
    & " JimushoID, NaibuID, SubSystemID," _
    & "    SubSystemUseFlg, ShorijokyoKbn, " _
    & "   LastUpdateUserID, LastUpdateTime" _
    & " )" _
    & "   VALUES" _
    & "(" _
    & " @JimushoID, @NaibuID, @SubSystemID," _
    & " @SubSystemUseFlg,   0, @LastUpdateUserID, getdate()" _
    & " ) "
    ''' <summary>
    ''' Follow-up to SQL_INSERT_BLANK_KOMONSAKISHORIKBN, which writes ShorijokyoKbn as a literal 0
    ''' and sets no DataVersion. This statement copies DataVersion into that row from
    ''' T_FwkVersionControl for the same JimushoID and SubSystemID. If T_FwkVersionControl has no
    ''' matching row, the subquery yields NULL and DataVersion becomes NULL. If it has more than one
    ''' matching row, SQL Server raises an error for the subquery.
    ''' </summary>
    Private Const SQL_INSERT_BLANK_KOMONSAKISHORIKBN2 As String = _
    " UPDATE M_CmmKomonsakiShoriKbn" _
    & " Set DataVersion = (SELECT DataVersion FROM  " _
    & " T_FwkVersionControl WHERE" _
    & " JimushoID = @JimushoID" _
    & " AND SubSystemID = @SubSystemID) " _
    & " WHERE" _
    & " JimushoID = @JimushoID" _
    & " AND NaibuID = @NaibuID" _
    & " AND SubSystemID = @SubSystemID "
    ''' <summary>
    ''' 処理可能区分情報にコピー
    ''' </summary>
    ''' <remarks></remarks>
    Private Const SQL_INSERT_COPY_KOMONSAKISHORIKBN As String = _
    " INSERT INTO M_CmmKomonsakiShoriKbn" _
    & "(" _
    & " JimushoID, NaibuID, SubSystemID," _
    & "    SubSystemUseFlg, FromJigyoNendo, ToJigyoNendo, DataVersion, ShorijokyoKbn, ConvertKbn," _
    & "    LastUpdateUserID, LastUpdateTime" _
    & " ) " _
    & " SELECT JimushoID, @NaibuID, SubSystemID, @SubSystemUseFlg, FromJigyoNendo, ToJigyoNendo, DataVersion, ShorijokyoKbn, ConvertKbn," _
    & "   @LastUpdateUserID, getdate()" _
    & " FROM M_CmmKomonsakiShoriKbn " _
    & " WHERE JimushoID = @JimushoID" _
    & " AND NaibuID = @OyaNaibuID" _
    & " AND SubSystemID = @SubSystemID "
#End Region

    ''' <summary>
    ''' The class has no fields, so every method builds its parameters and SQL afresh on each call.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' 処理可能区分情報を取得
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetKomonsakiShoriKbn(ByVal ArgStrJimushoID As String, ByVal ArgStrNaibuID() As String, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As DataSet
        ' Returns the rows of one JimushoID that join M_CmmKomonsakiInfo on JimushoID and NaibuID
        ' and have a nonzero SubSystemUseFlg. The result can be narrowed to a list of NaibuIDs.
        Dim i As Integer
        Dim Param As DacBase.ParameterCollection
        Dim Sql As String

        Param = New DacBase.ParameterCollection
        ' The base query already ends in a WHERE clause, so the optional filter below is appended
        ' with AND.
        Sql = SQL_SELECT_KOMONSAKISHORIKBNCONTROLARRAY

        Param.Add("@jimushoid", ArgStrJimushoID)

        ' An empty first element means no NaibuID filter. Otherwise every element, including later
        ' empty ones, gets its own parameter. Example: {"10","12"} appends AND a.NaibuID IN
        ' (@naibuid0,@naibuid1). An empty array fails on index 0 before any SQL runs.
        If ArgStrNaibuID(0) <> "" Then
            Sql = Sql & " AND a.NaibuID IN ("
            Sql = Sql & "@naibuid0"
            Param.Add("@naibuid0", ArgStrNaibuID(0))
            ' The loop starts at 1 because element 0 was added above without a leading comma.
            For i = 1 To ArgStrNaibuID.Length - 1
                Sql = Sql & "," & "@naibuid" & i.ToString()
                Param.Add("@naibuid" & i.ToString(), ArgStrNaibuID(i))
            Next
            ' The closing parenthesis is added only inside this branch, so the SQL stays balanced
            ' when no filter is applied.
            Sql = Sql & ") "
        End If

        Try
            ' A transaction passed without a connection is not used, because trans is only
            ' forwarded together with con.
            If con Is Nothing Then
                ' DataVersion is forwarded unchanged to ExecSelect in both branches.
                Return ExecSelect(Sql, Param, AddressOf KomonsakiShiriKbnConverter, DataVersion)
            Else
                Return ExecSelect(con, trans, Sql, Param, AddressOf KomonsakiShiriKbnConverter, DataVersion)
            End If
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 処理可能区分情報を取得
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetKomonsakiShoriKbnArray(ByVal JimushoID As String, ByVal NaibuID() As String, ByVal Nendo As String, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As DataSet
        ' Builds exactly the same SQL and parameters as GetKomonsakiShoriKbn. The two methods
        ' therefore query the same rows for the same JimushoID and NaibuID list.
        Dim i As Integer
        Dim Param As DacBase.ParameterCollection
        Dim Sql As String
        Param = New DacBase.ParameterCollection
        Sql = SQL_SELECT_KOMONSAKISHORIKBNCONTROLARRAY

        Param.Add("@jimushoid", JimushoID)

        ' Same rule as GetKomonsakiShoriKbn: an empty NaibuID(0) means every NaibuID of the
        ' JimushoID is included.
        If NaibuID(0) <> "" Then
            Sql = Sql & " AND a.NaibuID IN ("
            Sql = Sql & "@naibuid0"
            Param.Add("@naibuid0", NaibuID(0))
            For i = 1 To NaibuID.Length - 1
                Sql = Sql & "," & "@naibuid" & i.ToString()
                Param.Add("@naibuid" & i.ToString(), NaibuID(i))
            Next
            Sql = Sql & ") "
        End If

        If Nendo = "最新年度" Then
        End If


        Try
            If con Is Nothing Then
                Return ExecSelect(Sql, Param, AddressOf KomonsakiShiriKbnConverter, DataVersion)
            Else
                Return ExecSelect(con, trans, Sql, Param, AddressOf KomonsakiShiriKbnConverter, DataVersion)
            End If
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 処理可能区分情報のコンバーター（リストを定義するだけ）
    ''' </summary>
    ''' <remarks></remarks>
    Private Function KomonsakiShiriKbnConverter() As DataSet
        ' Passed by address to every ExecSelect call in this class. It yields an empty DataSet
        ' with one table named M_CmmKomonsakiShoriKbn and no columns.
        Dim ds As New DataSet

        ds.Tables.Add("M_CmmKomonsakiShoriKbn")

        Return ds
    End Function

    ''' <summary>
    ''' 処理可能区分情報を追加
    ''' </summary>
    ''' <remarks>DataVersionチェックは未実装</remarks>
    Public Function InsertCmmKomonsakiShoriKbn(ByVal KomonsakiShoriKbnData As CmmKomonsakiShoriKbnData, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer
        ' Inserts every row of Tables(0) of the given data and returns the sum of the ExecInsert
        ' results. An empty table returns 0 without touching the database.
        Dim result As Integer
        Dim Param As DacBase.ParameterCollection
        Param = New DacBase.ParameterCollection

        Dim sql As String = SQL_INSERT_KOMONSAKISHORIKBNCONTROL
        ' The parameters are created once without values and refilled for each row. Their names
        ' must match the Param("...") lookups in the loop.
        Param.Add("@JimushoID")
        Param.Add("@NaibuID")
        Param.Add("@SubSystemID")
        Param.Add("@SubSystemUseFlg")
        Param.Add("@FromJigyoNendo")
        Param.Add("@ToJigyoNendo")
        Param.Add("@DataVersion")
        Param.Add("@ShorijokyoKbn")
        Param.Add("@ConvertKbn")
        Param.Add("@LastUpdateUserID")

        Try

            result = 0

            ' Each row must have all ten columns read below. LastUpdateTime is not read because
            ' the SQL writes getdate().
            For Each dr As DataRow In KomonsakiShoriKbnData.CmmKomonsakiShoriKbnDataDs.Tables(0).Rows

                Param("@JimushoID").Value = dr("JimushoID")
                Param("@NaibuID").Value = dr("NaibuID")
                Param("@SubSystemID").Value = dr("SubSystemID")
                Param("@SubSystemUseFlg").Value = dr("SubSystemUseFlg")
                Param("@FromJigyoNendo").Value = dr("FromJigyoNendo")
                Param("@ToJigyoNendo").Value = dr("ToJigyoNendo")
                Param("@DataVersion").Value = dr("DataVersion")
                Param("@ShorijokyoKbn").Value = dr("ShorijokyoKbn")
                Param("@ConvertKbn").Value = dr("ConvertKbn")

                Param("@LastUpdateUserID").Value = dr("LastUpdateUserID")

                ' When con is given, every row runs on that connection and trans, so the caller's
                ' transaction can span the whole batch. Otherwise each row is a separate
                ' ExecInsert call.
                If con Is Nothing Then
                    result = result + ExecInsert(sql, Param, DataVersion)
                Else
                    result = result + ExecInsert(con, trans, sql, Param, DataVersion)
                End If
            Next

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

        ' Returns the total count only if every row succeeds. Any exception leaves the loop and is
        ' rethrown.
        Return result
    End Function

    ''' <summary>
    ''' 処理可能区分情報にサブシステム情報を追加
    ''' </summary>
    ''' <remarks></remarks>
    Public Function InsertBlankCmmKomonsakiShoriKbn(ByVal UserContext As UserContextData, ByVal SubSystemID As String, ByVal SubSystemUseFlg As Integer, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer
        ' Creates a row for UserContext.JimushoID, UserContext.Komonsaki.NaibuID and the given
        ' SubSystemID, then fills its DataVersion from T_FwkVersionControl.
        Dim result As Integer

        Dim Param As DacBase.ParameterCollection

        Param = New DacBase.ParameterCollection
        ' One parameter set serves both statements. Each statement uses only the names that appear
        ' in its text.
        Param.Add("@JimushoID", UserContext.JimushoID)
        Param.Add("@NaibuID", UserContext.Komonsaki.NaibuID)
        Param.Add("@SubSystemID", SubSystemID)
        Param.Add("@SubSystemUseFlg", SubSystemUseFlg)
        Param.Add("@DataVersion", DataVersion)
        Param.Add("@ShorijokyoKbn", 0)
        Param.Add("@LastUpdateUserID", UserContext.User.UserID)


        Try
            Dim sql As String
            ' The INSERT must come first because the UPDATE matches only the row the INSERT just
            ' created. result is overwritten by the UPDATE, so the method returns the UPDATE's
            ' count, not the INSERT's.
            If con Is Nothing Then

                sql = SQL_INSERT_BLANK_KOMONSAKISHORIKBN
                result = ExecInsert(sql, Param, DataVersion)
                sql = SQL_INSERT_BLANK_KOMONSAKISHORIKBN2
                result = ExecUpdate(sql, Param, DataVersion)
            Else
                sql = SQL_INSERT_BLANK_KOMONSAKISHORIKBN
                result = ExecInsert(con, trans, sql, Param, DataVersion)
                sql = SQL_INSERT_BLANK_KOMONSAKISHORIKBN2
                result = ExecUpdate(con, trans, sql, Param, DataVersion)
            End If


        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        End Try

        ' The value returned comes from the second statement only.
        Return result

    End Function

    ''' <summary>
    ''' 処理可能区分情報に情報をコピー
    ''' </summary>
    ''' <remarks></remarks>
    Public Function InsertCopyCmmKomonsakiShoriKbn(ByVal UserContext As UserContextData, ByVal SubSystemID As String, ByVal SubSystemUseFlg As Integer, ByVal NewNaibuID As Integer, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer
        ' Copies the caller's own row (UserContext.Komonsaki.NaibuID, passed as @OyaNaibuID) for
        ' SubSystemID to NewNaibuID. The copy keeps FromJigyoNendo, ToJigyoNendo, DataVersion,
        ' ShorijokyoKbn and ConvertKbn, and replaces SubSystemUseFlg and LastUpdateUserID. If no
        ' source row exists, the INSERT ... SELECT inserts nothing.
        Dim result As Integer

        Dim Param As DacBase.ParameterCollection

        Param = New DacBase.ParameterCollection
        Param.Add("@JimushoID", UserContext.JimushoID)
        ' Here @NaibuID is the target NaibuID. In InsertBlankCmmKomonsakiShoriKbn it is the
        ' caller's own NaibuID, which this method passes as @OyaNaibuID instead.
        Param.Add("@NaibuID", NewNaibuID)                           '#####  要注意  #####
        Param.Add("@SubSystemID", SubSystemID)
        Param.Add("@SubSystemUseFlg", SubSystemUseFlg)
        Param.Add("@OyaNaibuID", UserContext.Komonsaki.NaibuID)
        Param.Add("@LastUpdateUserID", UserContext.User.UserID)

        Try
            Dim sql As String
            If con Is Nothing Then

                ' A single INSERT ... SELECT copies the row on the server side, so no data is read
                ' into .NET first.
                sql = SQL_INSERT_COPY_KOMONSAKISHORIKBN
                result = ExecInsert(sql, Param, DataVersion)
            Else

                sql = SQL_INSERT_COPY_KOMONSAKISHORIKBN
                result = ExecInsert(con, trans, sql, Param, DataVersion)
            End If


        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        End Try

        Return result

    End Function

    ''' <summary>
    ''' 処理可能区分情報を更新
    ''' </summary>
    ''' <remarks>DataVersionチェックは未実装</remarks>
    Public Function UpdateCmmKomonsakiShoriKbn(ByVal JimushoID As String, ByVal NaibuID As Integer, ByVal SubSystemID As String, ByVal KomonsakiShoriKbnData As CmmKomonsakiShoriKbnData, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer
        ' Updates one row keyed by the JimushoID, NaibuID and SubSystemID arguments. The other
        ' column values come from the first row in Tables(0) whose SubSystemID matches.
        Dim result As Integer

        Dim Param As DacBase.ParameterCollection
        Param = New DacBase.ParameterCollection

        ' If no row matches the filter, DRAry is empty and DRAry(0) throws before any SQL runs.
        ' Any further matching rows are ignored.
        Dim DRAry() As DataRow = KomonsakiShoriKbnData.CmmKomonsakiShoriKbnDataDs.Tables(0).Select("SubSystemID='" & SubSystemID & "'")
        Dim DR As DataRow = DRAry(0)

        Dim sql As String = SQL_UPDATE_KOMONSAKISHORIKBNCONTROL

        Param.Add("@JimushoID")
        Param.Add("@NaibuID")
        Param.Add("@SubSystemID")
        Param.Add("@SubSystemUseFlg")
        Param.Add("@FromJigyoNendo")
        Param.Add("@ToJigyoNendo")
        Param.Add("@DataVersion")
        Param.Add("@ShorijokyoKbn")
        Param.Add("@ConvertKbn")
        Param.Add("@LastUpdateUserID")

        Try

            result = 0

            ' The key values come from the arguments, so the JimushoID and NaibuID stored in DR
            ' play no part.
            Param("@JimushoID").Value = JimushoID
            Param("@NaibuID").Value = NaibuID
            Param("@SubSystemID").Value = SubSystemID
            Param("@SubSystemUseFlg").Value = DR("SubSystemUseFlg")
            Param("@FromJigyoNendo").Value = DR("FromJigyoNendo")
            Param("@ToJigyoNendo").Value = DR("ToJigyoNendo")
            Param("@DataVersion").Value = DR("DataVersion")
            Param("@ShorijokyoKbn").Value = DR("ShorijokyoKbn")
            Param("@ConvertKbn").Value = DR("ConvertKbn")
            Param("@LastUpdateUserID").Value = DR("LastUpdateUserID")

            ' result starts at 0, so the method returns exactly the count from this single
            ' ExecUpdate.
            If con Is Nothing Then
                result = result + ExecUpdate(sql, Param, DataVersion)
            Else
                result = result + ExecUpdate(con, trans, sql, Param, DataVersion)
            End If

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

        Return result
    End Function

    ''' <summary>
    ''' 処理可能区分情報を削除
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DeleteCmmKomonsakiShoriKbn(ByVal jimushoID As String, ByVal NaibuID As Integer, ByVal SubsystemID As String, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer
        ' Deletes the single row matching jimushoID, NaibuID and SubsystemID, and returns the
        ' count from ExecDelete.
        Dim result As Integer
        Dim Param As DacBase.ParameterCollection
        Dim sql As String

        Param = New DacBase.ParameterCollection
        sql = SQL_DELETE_KOMONSAKISHORIKBNCONTROL
        Param.Add("@JimushoID")
        Param.Add("@naibuid")
        Param.Add("@SubsystemID")

        result = 0

        Try
            Param("@JimushoID").Value = jimushoID
            Param("@naibuid").Value = NaibuID
            Param("@SubsystemID").Value = SubsystemID

            If con Is Nothing Then
                result = result + ExecDelete(sql, Param, DataVersion)
            Else
                result = result + ExecDelete(con, trans, sql, Param, DataVersion)
            End If
            ' Assigning to the function name sets the return value. That assignment is reached
            ' only when ExecDelete does not throw.
            DeleteCmmKomonsakiShoriKbn = result
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "65-02"
    ''' <summary>
    ''' サブシステム利用フラグコントロール検索（返却値 = SubSystemUseFlg,DataVersion）
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetSubSystemUseFlg(ByVal jimushoid As String, ByVal naibuid As Integer, ByVal subsystemid As String, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As CmmKomonsakiShoriKbnData
        ' Wraps the SubSystemUseFlg and DataVersion of one JimushoID, NaibuID and SubSystemID in a
        ' new CmmKomonsakiShoriKbnData.
        Dim Param As DacBase.ParameterCollection
        Dim Data As CmmKomonsakiShoriKbnData

        Data = New CmmKomonsakiShoriKbnData
        Param = New DacBase.ParameterCollection
        Dim Sql As String = SQL_SELECT_SUBSYSTEMUSEFLGCONTROL
        Param.Add("@jimushoid", jimushoid)
        Param.Add("@naibuid", naibuid)
        Param.Add("@subsystemid", subsystemid)

        Try

            If con Is Nothing Then
                Data.CmmKomonsakiShoriKbnDataDs = ExecSelect(Sql, Param, AddressOf KomonsakiShiriKbnConverter, DataVersion)
            Else
                Data.CmmKomonsakiShoriKbnDataDs = ExecSelect(con, trans, Sql, Param, AddressOf KomonsakiShiriKbnConverter, DataVersion)
            End If

        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        End Try

        ' Data is created at the top of the method, so the returned object itself is never Nothing
        ' when no exception is thrown.
        Return Data

    End Function

    ''' <summary>
    ''' 処理可能区分マスタ（M_CmmKomonsakiShoriKbn）を取得します
    ''' </summary>
    ''' <param name="ArgJimushoID">事務所ID</param>
    ''' <param name="ArgSqlCon">コネクション</param>
    ''' <param name="ArgSqlTrans">トランザクション</param>
    ''' <returns>処理可能区分マスタ（M_CmmKomonsakiShoriKbn）</returns>
    ''' <remarks></remarks>
    Public Function GetKmnShoriKbnAll(ByVal ArgJimushoID As String _
                                  , Optional ByVal ArgSqlCon As SqlConnection = Nothing _
                                  , Optional ByVal ArgSqlTrans As SqlTransaction = Nothing _
                                  , Optional ByVal ArgDataVersion As Integer = 0) As CmmKomonsakiShoriKbnData

        ' Reads every column of every row for one JimushoID, across all NaibuIDs and subsystems.
        ' Unlike GetKomonsakiShoriKbn, it applies no SubSystemUseFlg filter and no join.
        Dim errlog As New CmmErrLogDac
        Dim KmnShoriKbnData As New CmmKomonsakiShoriKbnData
        Dim Param As DacBase.ParameterCollection
        Dim Sql As String

        Sql = "Select *" _
            & " From M_CmmKomonsakiShoriKbn" _
            & " Where JimushoID = @JimushoID"

        Param = New DacBase.ParameterCollection
        Param.Add("@JimushoID", ArgJimushoID)

        Try
            If ArgSqlCon Is Nothing Then
                KmnShoriKbnData.CmmKomonsakiShoriKbnDataDs = ExecSelect(Sql _
                                                                 , Param _
                                                                 , AddressOf KomonsakiShiriKbnConverter _
                                                                 , ArgDataVersion)
            Else
                KmnShoriKbnData.CmmKomonsakiShoriKbnDataDs = ExecSelect(ArgSqlCon _
                                                                 , ArgSqlTrans _
                                                                 , Sql _
                                                                 , Param _
                                                                 , AddressOf KomonsakiShiriKbnConverter _
                                                                 , ArgDataVersion)
            End If

            Return KmnShoriKbnData

        Catch sqlEx As SqlClient.SqlException
            ' Each exception is written through CmmErrLogDac with an empty second argument before
            ' it is rethrown to the caller.
            Call errlog.WriteErrLog(sqlEx, "")
            Throw sqlEx
        Catch ex As Exception
            Call errlog.WriteErrLog(ex, "")
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 処理可能区分マスタを更新
    ''' </summary>
    ''' <param name="ArgUserContext">ユーザ情報</param>
    ''' <param name="ArgUPDDataRow">更新データ</param>
    ''' <param name="ArgSqlCon">コネクション</param>
    ''' <param name="ArgSqlTrans">トランザクション</param>
    ''' <param name="ArgDataVersion">データバージョン</param>
    ''' <remarks></remarks>
    Public Function UpdateKmnShoriKbn(ByVal ArgUserContext As UserContextData _
                                  , ByVal ArgUPDDataRow As DataRow _
                                  , ByVal ArgSqlCon As SqlConnection _
                                  , ByVal ArgSqlTrans As SqlTransaction _
                                  , Optional ByVal ArgDataVersion As Integer = 0)

        ' Builds an UPDATE whose SET list has one entry for each column of ArgUPDDataRow's table
        ' except RowVersion. The shape of that table therefore decides which columns are written.
        Dim errlog As New CmmErrLogDac
        Dim KmnShoriKbnData As New CmmKomonsakiShoriKbnData
        Dim Param As DacBase.ParameterCollection
        Dim i As Integer
        Dim strColumn As String
        Dim strUpdate As String
        Dim sql As String

        strUpdate = ""

        Param = New DacBase.ParameterCollection

        Try

            ' Column names serve as both SQL identifiers and parameter names. Example: columns
            ' JimushoID, NaibuID, SubSystemID, ConvertKbn and RowVersion give SET JimushoID =
            ' @JimushoID,NaibuID = @NaibuID,SubSystemID = @SubSystemID,ConvertKbn = @ConvertKbn.
            For i = 0 To ArgUPDDataRow.Table.Columns.Count - 1
                strColumn = Trim(ArgUPDDataRow.Table.Columns(i).ColumnName)
                If Trim(UCase(strColumn)) <> "ROWVERSION" Then
                    Select Case Trim(UCase(strColumn))
                        ' LastUpdateUserID and LastUpdateTime are taken from the caller's user ID
                        ' and the local Now, whatever the row holds. Every other value comes from
                        ' the row as it stands.
                        Case "LASTUPDATEUSERID"
                            Param.Add("@" & strColumn, ArgUserContext.User.UserID)
                        Case "LASTUPDATETIME"
                            Param.Add("@" & strColumn, Now)
                        Case Else
                            Param.Add("@" & strColumn, ArgUPDDataRow(i))
                    End Select

                    ' The first entry is written without a comma and later entries are prefixed
                    ' with one. If the table has no column other than RowVersion, SET is followed
                    ' by nothing.
                    If Trim(strUpdate) = "" Then
                        strUpdate = strColumn & " = @" & strColumn
                    Else
                        strUpdate = strUpdate & "," & strColumn & " = @" & strColumn
                    End If

                End If
            Next

            ' The WHERE clause needs parameters named JimushoID, NaibuID and SubSystemID, which
            ' exist only when the row's table has those columns. The key columns are also set to
            ' their own values.
            sql = "UPDATE M_CmmKomonsakiShoriKbn" _
                & " SET " & strUpdate _
                & " WHERE JimushoID = @JimushoID" _
                & " AND NaibuID = @NaibuID" _
                & " AND SubSystemID = @SubSystemID"

            ' This call always uses 0 as its data version, and the affected-row count is not kept.
            Call ExecUpdate(ArgSqlCon, ArgSqlTrans, sql, Param, 0)

        Catch sqlEx As SqlException
            Call errlog.WriteErrLog(sqlEx, "")
            Throw sqlEx
        Catch ex As Exception
            Call errlog.WriteErrLog(ex, "")
            Throw ex
        End Try

        ' Returns a newly created CmmKomonsakiShoriKbnData that this method does not fill.
        Return KmnShoriKbnData

    End Function
#End Region

End Class
