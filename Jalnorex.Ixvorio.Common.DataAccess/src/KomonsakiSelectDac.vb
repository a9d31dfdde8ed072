' Reads client master data from the Pap05DB database for client selection: the staff names in use,
' the list of fiscal years, the full client list with per-subsystem status, the detail rows for
' one internal ID, and the internal IDs a user is permitted to see. Each public function works
' alone and shares no state, so they can be called in any order. Each one takes a connection from
' Connection.Create with the same key and sets the command timeout configured for it. It binds the
' office ID, and the user ID where needed, as parameters, fills a DataSet through a SqlDataAdapter
' and returns it wrapped in KomonsakiSelectResultData, except the permission query, which returns
' the bare DataSet. Only SqlException is translated into Pap05DBException, and every path disposes
' what it created in a Finally block.
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data

Public Class KomonsakiSelectDac

    '===============================================
    '　機能：対象者一覧を取得する。
    '　引数：In  user ユーザー情報
    '　戻値：対象者一覧
    '===============================================
    Public Function GetTantoList(ByVal user As UserContextData) As KomonsakiSelectResultData

        ' These three are left unassigned so that the Finally block can tell which objects exist.
        ' If Connection.Create throws, the command and adapter are still Nothing and their Dispose
        ' calls are skipped.
        Dim sqlcmd As SqlCommand
        Dim sqlConnection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim dataSet As New DataSet
        Dim retData As New KomonsakiSelectResultData

        Try
            ' The connection is never opened here. SqlDataAdapter.Fill opens a closed connection
            ' itself and closes it again when it finishes.
            sqlConnection = Connection.Create("Pap05DB")
            sqlcmd = sqlConnection.CreateCommand
            sqlcmd.CommandType = CommandType.Text
            sqlcmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            ' Each of the three name columns becomes one candidate row, with half-width spaces,
            ' full-width spaces, LF and CR removed. UNION, unlike UNION ALL, drops duplicates, so
            ' a person written with a half-width space between the two name parts on one client
            ' and with a full-width space on another gives one row. NULL names fail the <> '' test
            ' and are excluded. The test runs on the raw column, so a value made only of spaces
            ' still yields one row with an empty TantoNM. TantoID is always null, so the ordering
            ' is by name alone.
            sqlcmd.CommandText = "select null as TantoID, replace(replace(replace(replace(TantoshaName1,' ',''),'　',''), CHAR(10),''), CHAR(13),'') as TantoNM " _
                               & "from M_CmmKomonsakiInfo " _
                               & " where JimushoID = @jimushoID and TantoshaName1 <> ''" _
                               & " union select null as TantoID, replace(replace(replace(replace(TantoshaName2,' ',''),'　',''), CHAR(10),''), CHAR(13),'') as TantoNM" _
                               & " from M_CmmKomonsakiInfo where JimushoID = @jimushoID and TantoshaName2 <> ''" _
                               & " union select null as TantoID, replace(replace(replace(replace(TantoshaName3,' ',''),'　',''), CHAR(10),''), CHAR(13),'') as TantoNM" _
                               & " from M_CmmKomonsakiInfo where JimushoID = @jimushoID and TantoshaName3 <> ''" _
                               & " order by TantoID, TantoNM"

            Dim prm As SqlParameter
            ' The value is sent as a varchar of at most 10 characters. All queries in this class
            ' bind the office ID the same way.
            prm = sqlcmd.Parameters.Add("@jimushoID", SqlDbType.VarChar, 10)
            prm.Value = user.JimushoID

            adapter = New SqlDataAdapter(sqlcmd)
            ' Callers read the result through the table name "TantoList", which holds the columns
            ' TantoID and TantoNM.
            adapter.Fill(dataSet, "TantoList")
            retData.KomonData = dataSet

        Catch SqlEx As SqlException
            ' Only database errors are wrapped. Errors from Connection.Create, from the
            ' configuration lookup or from parameter conversion propagate unchanged, and the
            ' Finally block still runs for them.
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", SqlEx)
        Finally
            ' Disposal runs from the adapter down to the connection, the reverse of creation
            ' order.
            If adapter IsNot Nothing Then adapter.Dispose()
            If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
            If sqlConnection IsNot Nothing Then sqlConnection.Dispose()
        End Try

        Return retData

    End Function

    '===============================================
    '　機能：年度一覧を取得する。
    '　引数：In  user ユーザー情報
    '　戻値：年度一覧
    '===============================================
    Public Function GetNendoList(ByVal user As UserContextData) As KomonsakiSelectResultData

        Dim sqlcmd As SqlCommand
        Dim sqlConnection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim dataSet As New DataSet
        Dim retData As New KomonsakiSelectResultData

        Try
            sqlConnection = Connection.Create("Pap05DB")
            sqlcmd = sqlConnection.CreateCommand
            sqlcmd.CommandType = CommandType.Text
            sqlcmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            ' The inner query derives a start date per client period row, and the outer query
            ' reduces it to distinct years in ascending order. When HojinKojinKbn is 0 and the
            ' period starts and ends in the same calendar year without ending on December 31, the
            ' start is moved back one year. For example, January 1 to June 30 of one year yields
            ' the previous year, while April 1 of one year to March 31 of the next keeps the start
            ' year, and so does January 1 to December 31.
            sqlcmd.CommandText = "select Datepart(yyyy,A.FromNendo) As Nendo " _
                               + "from " _
                               + " (Select CASE WHEN B.HojinKojinKbn = 0 AND YEAR(B.FromJigyoNendo) = YEAR(B.ToJigyoNendo) AND (MONTH(B.ToJigyoNendo) <> 12 OR DAY(B.ToJigyoNendo) <> 31) " _
                               + "              THEN DATEADD(year, -1, B.FromJigyoNendo) " _
                               + "         ELSE B.FromJigyoNendo " _
                               + "         END AS FromNendo " _
                               + "    FROM M_CmmKomonsakiInfo B " _
                               + "    where B.JimushoID = @jimushoID) A " _
                               + " group by Datepart(yyyy,A.FromNendo) " _
                               + " order by Nendo ASC"


            Dim prm As SqlParameter
            prm = sqlcmd.Parameters.Add("@JimushoID", SqlDbType.VarChar, 10)
            prm.Value = user.JimushoID

            adapter = New SqlDataAdapter(sqlcmd)
            ' The table "NendoList" has the single integer column Nendo, one row per distinct
            ' year. It is empty when the office has no client rows.
            adapter.Fill(dataSet, "NendoList")
            retData.KomonData = dataSet

        Catch SqlEx As SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", SqlEx)
        Finally
            If adapter IsNot Nothing Then adapter.Dispose()
            If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
            If sqlConnection IsNot Nothing Then sqlConnection.Dispose()
        End Try

        Return retData

    End Function

    '===============================================
    '　機能：顧問先情報一覧を取得する。
    '　引数：In  user ユーザー情報
    '　戻値：顧問先情報一覧
    '===============================================
    Public Function GetKomonsakiList(ByVal user As UserContextData) As KomonsakiSelectResultData

        Dim sqlcmd As SqlCommand
        Dim sqlConnection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim dataSet As New DataSet
        Dim retData As New KomonsakiSelectResultData

        Try
            sqlConnection = Connection.Create("Pap05DB")
            sqlcmd = sqlConnection.CreateCommand
            sqlcmd.CommandType = CommandType.Text
            sqlcmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            ' The select list is appended piece by piece. Every fragment ends with a comma or a
            ' space, so the pieces join into valid SQL, and adding or removing a column must keep
            ' that pattern.
            sqlcmd.CommandText = "select "

            ' A is the client master row itself, and its own period becomes FromNendo and ToNendo.
            ' The following pairs take the period from each of the thirteen subsystem rows joined
            ' further down, one alias per SubSystemID.
            sqlcmd.CommandText &= "A.NaibuID as NCode,"
            sqlcmd.CommandText &= "A.KomonsakiID as Code,"
            sqlcmd.CommandText &= "KomonsakiName as Name,"
            sqlcmd.CommandText &= "HyojiName as HyojiName, "
            sqlcmd.CommandText &= "A.FromJigyoNendo as FromNendo,"
            sqlcmd.CommandText &= "A.ToJigyoNendo as ToNendo,"
            sqlcmd.CommandText &= "B.FromJigyoNendo as ZaiFromNendo,"
            sqlcmd.CommandText &= "B.ToJigyoNendo as ZaiToNendo,"
            sqlcmd.CommandText &= "C.FromJigyoNendo as HtsFromNendo,"
            sqlcmd.CommandText &= "C.ToJigyoNendo as HtsToNendo,"
            sqlcmd.CommandText &= "D.FromJigyoNendo as KusFromNendo,"
            sqlcmd.CommandText &= "D.ToJigyoNendo as KusToNendo,"
            sqlcmd.CommandText &= "E.FromJigyoNendo as JgsFromNendo,"
            sqlcmd.CommandText &= "E.ToJigyoNendo as JgsToNendo,"
            sqlcmd.CommandText &= "F.FromJigyoNendo as GskFromNendo,"
            sqlcmd.CommandText &= "F.ToJigyoNendo as GskToNendo,"
            sqlcmd.CommandText &= "G.FromJigyoNendo as HttFromNendo,"
            sqlcmd.CommandText &= "G.ToJigyoNendo as HttToNendo,"
            sqlcmd.CommandText &= "M.FromJigyoNendo as HcsFromNendo,"
            sqlcmd.CommandText &= "M.ToJigyoNendo as HcsToNendo,"
            sqlcmd.CommandText &= "M.SubSystemUseFlg as HcsUseFlg,"
            sqlcmd.CommandText &= "H.FromJigyoNendo as NenFromNendo,"
            sqlcmd.CommandText &= "H.ToJigyoNendo as NenToNendo,"
            sqlcmd.CommandText &= "H.SubSystemUseFlg as NenUseFlg,"
            sqlcmd.CommandText &= "I.FromJigyoNendo as KktFromNendo,"
            sqlcmd.CommandText &= "I.ToJigyoNendo as KktToNendo,"
            sqlcmd.CommandText &= "J.FromJigyoNendo as KojFromNendo,"
            sqlcmd.CommandText &= "J.ToJigyoNendo as KojToNendo,"
            sqlcmd.CommandText &= "K.FromJigyoNendo as ShzFromNendo,"
            sqlcmd.CommandText &= "K.ToJigyoNendo as ShzToNendo,"
            sqlcmd.CommandText &= "N.FromJigyoNendo as NkyFromNendo,"
            sqlcmd.CommandText &= "N.ToJigyoNendo as NkyToNendo,"
            sqlcmd.CommandText &= "SZ.FromJigyoNendo AS SzkFromNendo,"
            sqlcmd.CommandText &= "SZ.ToJigyoNendo AS SzkToNendo,"

            ' The use flag of each subsystem. It is NULL when the client has no row for that
            ' subsystem, because all these joins are left outer joins.
            sqlcmd.CommandText &= "B.SubSystemUseFlg as ZaiUseFlg,"
            sqlcmd.CommandText &= "C.SubSystemUseFlg as HtsUseFlg,"
            sqlcmd.CommandText &= "D.SubSystemUseFlg as KusUseFlg,"
            sqlcmd.CommandText &= "E.SubSystemUseFlg as JgsUseFlg,"
            sqlcmd.CommandText &= "F.SubSystemUseFlg as GskUseFlg,"
            sqlcmd.CommandText &= "G.SubSystemUseFlg as HttUseFlg,"
            sqlcmd.CommandText &= "M.SubSystemUseFlg as HcsUseFlg,"
            sqlcmd.CommandText &= "H.SubSystemUseFlg as NenUseFlg,"
            sqlcmd.CommandText &= "I.SubSystemUseFlg as KktUseFlg,"
            sqlcmd.CommandText &= "J.SubSystemUseFlg as KojUseFlg,"
            sqlcmd.CommandText &= "K.SubSystemUseFlg as ShzUseFlg,"
            sqlcmd.CommandText &= "N.SubSystemUseFlg as NkyUseFlg,"
            sqlcmd.CommandText &= "SZ.SubSystemUseFlg AS SzkUseFlg,"

            ' The processing-status code of each subsystem row, named with the same three-letter
            ' prefix as its subsystem alias.
            sqlcmd.CommandText &= "B.ShorijokyoKbn as ZaiShorijokyoKbn,"
            sqlcmd.CommandText &= "C.ShorijokyoKbn as HtsShorijokyoKbn,"
            sqlcmd.CommandText &= "D.ShorijokyoKbn as KusShorijokyoKbn,"
            sqlcmd.CommandText &= "E.ShorijokyoKbn as JgsShorijokyoKbn,"
            sqlcmd.CommandText &= "F.ShorijokyoKbn as GskShorijokyoKbn,"
            sqlcmd.CommandText &= "G.ShorijokyoKbn as HttShorijokyoKbn,"
            sqlcmd.CommandText &= "M.ShorijokyoKbn as HcsShorijokyoKbn,"
            sqlcmd.CommandText &= "H.ShorijokyoKbn as NenShorijokyoKbn,"
            sqlcmd.CommandText &= "I.ShorijokyoKbn as KktShorijokyoKbn,"
            sqlcmd.CommandText &= "J.ShorijokyoKbn as KojShorijokyoKbn,"
            sqlcmd.CommandText &= "K.ShorijokyoKbn as ShzShorijokyoKbn,"
            sqlcmd.CommandText &= "N.ShorijokyoKbn as NkyShorijokyoKbn,"
            sqlcmd.CommandText &= "SZ.ShorijokyoKbn AS SzkShorijokyoKbn,"

            ' The last update time of each subsystem row. It is NULL under the same condition as
            ' the other subsystem columns.
            sqlcmd.CommandText &= "B.LastUpdateTime as ZaiLastUpdateTime,"
            sqlcmd.CommandText &= "C.LastUpdateTime as HtsLastUpdateTime,"
            sqlcmd.CommandText &= "D.LastUpdateTime as KusLastUpdateTime,"
            sqlcmd.CommandText &= "E.LastUpdateTime as JgsLastUpdateTime,"
            sqlcmd.CommandText &= "F.LastUpdateTime as GskLastUpdateTime,"
            sqlcmd.CommandText &= "G.LastUpdateTime as HttLastUpdateTime,"
            sqlcmd.CommandText &= "M.LastUpdateTime as HcsLastUpdateTime,"
            sqlcmd.CommandText &= "H.LastUpdateTime as NenLastUpdateTime,"
            sqlcmd.CommandText &= "I.LastUpdateTime as KktLastUpdateTime,"
            sqlcmd.CommandText &= "J.LastUpdateTime as KojLastUpdateTime,"
            sqlcmd.CommandText &= "K.LastUpdateTime as ShzLastUpdateTime,"
            sqlcmd.CommandText &= "N.LastUpdateTime as NkyLastUpdateTime,"
            sqlcmd.CommandText &= "SZ.LastUpdateTime AS SzkLastUpdateTime,"

            sqlcmd.CommandText &= "Kensakukey,"
            sqlcmd.CommandText &= "TantoshaID1 as Tantosha1,"
            ' The names are cleaned with the same four replacements as in GetTantoList, so a
            ' TantoNM chosen from that list compares equal to these columns.
            sqlcmd.CommandText &= "replace(replace(replace(replace(TantoshaName1,' ',''),'　',''), CHAR(10),''), CHAR(13),'') as TantoshaName1,"
            sqlcmd.CommandText &= "TantoshaID2 as Tantosha2,"
            sqlcmd.CommandText &= "replace(replace(replace(replace(TantoshaName2,' ',''),'　',''), CHAR(10),''), CHAR(13),'') as TantoshaName2,"
            sqlcmd.CommandText &= "TantoshaID3 as Tantosha3,"
            sqlcmd.CommandText &= "replace(replace(replace(replace(TantoshaName3,' ',''),'　',''), CHAR(10),''), CHAR(13),'') as TantoshaName3,"
            sqlcmd.CommandText &= "HojinKojinKbn,"
            sqlcmd.CommandText &= "FukushaKbn as FukusyaKbn,"
            sqlcmd.CommandText &= "ShuseiShinkokuKbn as SyuseiKbn,"
            sqlcmd.CommandText &= "FukusuJigyoKbn,"
            sqlcmd.CommandText &= "ParentKbn,"
            sqlcmd.CommandText &= "ParentNaibuID as ParentNumber,"
            sqlcmd.CommandText &= "ZennenNaibuID,"
            sqlcmd.CommandText &= "ShimebiMonth,"
            sqlcmd.CommandText &= "ShimebiDay,"
            sqlcmd.CommandText &= "A.GroupID as GroupNumber,"
            ' This is the same adjusted start date that GetNendoList groups by, kept here as a
            ' full date. Its year therefore matches a Nendo value from that list, which allows
            ' client rows to be filtered by the chosen year.
            sqlcmd.CommandText &= " CASE WHEN A.HojinKojinKbn = 0 AND YEAR(A.FromJigyoNendo) = YEAR(A.ToJigyoNendo) AND (MONTH(A.ToJigyoNendo) <> 12 OR DAY(A.ToJigyoNendo) <> 31) "
            sqlcmd.CommandText &= "      THEN DATEADD(year, -1, A.FromJigyoNendo) "
            sqlcmd.CommandText &= " ELSE A.FromJigyoNendo "
            sqlcmd.CommandText &= " END AS KensakuNen, "
            ' MaxNendo is the latest FromJigyoNendo of any row with the same JimushoID and KomonsakiID, so every
            ' period of one client carries the same value.
            sqlcmd.CommandText &= "(select Max(FromJigyoNendo) from M_CmmKomonsakiInfo as M where M.JimushoID = A.JimushoID and M.KomonsakiID = A.KomonsakiID ) as MaxNendo,"
            ' KessanTuki is the month number (1–12) of the period end date. MySortNo is NULL
            ' unless the current user has an entry for this client in M_CmmMyKomonsakiInfo.
            sqlcmd.CommandText &= "Datepart(mm, A.ToJigyoNendo) as KessanTuki, A.JimushoID as JimushoID, L.SortNumber as MySortNo,"
            sqlcmd.CommandText &= "SozokuStartDate as SozokuStartDate "

            ' Each subsystem join matches on office, internal ID and one fixed SubSystemID, so a
            ' client row appears once per matching combination. L joins on KomonsakiID rather than
            ' NaibuID and also on @userID, so the same personal sort number is attached to every
            ' period row of a client.
            sqlcmd.CommandText &= " from M_CmmKomonsakiInfo as A" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as B on A.JimushoID = B.JimushoID and A.NaibuID = B.NaibuID and B.SubSystemID = 'Zai'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as C on A.JimushoID = C.JimushoID and A.NaibuID = C.NaibuID and C.SubSystemID = 'Hts'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as D on A.JimushoID = D.JimushoID and A.NaibuID = D.NaibuID and D.SubSystemID = 'Kus'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as E on A.JimushoID = E.JimushoID and A.NaibuID = E.NaibuID and E.SubSystemID = 'Jgs'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as F on A.JimushoID = F.JimushoID and A.NaibuID = F.NaibuID and F.SubSystemID = 'Gsk'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as G on A.JimushoID = G.JimushoID and A.NaibuID = G.NaibuID and G.SubSystemID = 'Htt'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as M on A.JimushoID = M.JimushoID and A.NaibuID = M.NaibuID and M.SubSystemID = 'Hcs'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as H on A.JimushoID = H.JimushoID and A.NaibuID = H.NaibuID and H.SubSystemID = 'Nen'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as I on A.JimushoID = I.JimushoID and A.NaibuID = I.NaibuID and I.SubSystemID = 'Kkt'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as J on A.JimushoID = J.JimushoID and A.NaibuID = J.NaibuID and J.SubSystemID = 'Koj'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as K on A.JimushoID = K.JimushoID and A.NaibuID = K.NaibuID and K.SubSystemID = 'Shz'" _
                               + " left outer join" _
                               + " M_CmmKomonsakiShoriKbn as N on A.JimushoID = N.JimushoID and A.NaibuID = N.NaibuID and N.SubSystemID = 'Nky'" _
                               + " LEFT OUTER JOIN" _
                               + " M_CmmKomonsakiShoriKbn AS SZ ON A.JimushoID = SZ.JimushoID AND A.NaibuID = SZ.NaibuID AND SZ.SubSystemID = 'Szk'" _
                               + " left outer join" _
                               + " M_CmmMyKomonsakiInfo as L on A.JimushoID = L.JimushoID and L.UserID = @userID and A.KomonsakiID = L.KomonsakiID" _
                               + " where A.JimushoID = @jimushoID"

            ' 単独申請の場合、法人個人区分 = 0
            If user.Komonsaki.BusinessKbn = "H" Then
                ' When BusinessKbn is anything other than "H", "K" or "S", Nothing included, no
                ' HojinKojinKbn condition is added and all rows of the office are returned. If
                ' user.Komonsaki itself is Nothing, this line throws before any query runs.
                sqlcmd.CommandText &= " and A.HojinKojinKbn = 0"
            ElseIf New String() {"K", "S"}.Contains(user.Komonsaki.BusinessKbn) Then
                sqlcmd.CommandText &= " and A.HojinKojinKbn = 1"
            End If

            ' Rows are grouped by client and sorted with the newest period first, so the first row
            ' of each KomonsakiID carries the greatest FromJigyoNendo, the value also reported as
            ' MaxNendo.
            sqlcmd.CommandText &= " order by A.KomonsakiID ASC, A.FromJigyoNendo DESC"

            Dim prm As SqlParameter
            prm = sqlcmd.Parameters.Add("@JimushoID", SqlDbType.VarChar, 10)
            prm.Value = user.JimushoID

            ' No size is given, so SqlClient takes the length from the value at execution time.
            prm = sqlcmd.Parameters.Add("@userID", SqlDbType.VarChar)
            prm.Value = user.User.UserID

            adapter = New SqlDataAdapter(sqlcmd)
            ' Callers read the result through the table name "KomonList".
            adapter.Fill(dataSet, "KomonList")
            retData.KomonData = dataSet

        Catch SqlEx As SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", SqlEx)
        Finally
            If adapter IsNot Nothing Then adapter.Dispose()
            If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
            If sqlConnection IsNot Nothing Then sqlConnection.Dispose()
        End Try

        Return retData

    End Function

    '===============================================
    '　機能：顧問先情報の詳細を取得する。
    '　引数：In  NCode 内部ID
    '　戻値：顧問先一覧
    '===============================================
    Public Function GetKomonsakiDetailList(ByVal NCode As String) As KomonsakiSelectResultData

        Dim sqlcmd As SqlCommand
        Dim sqlConnection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim dataSet As New DataSet
        Dim retData As New KomonsakiSelectResultData

        Try
            sqlConnection = Connection.Create("Pap05DB")
            sqlcmd = sqlConnection.CreateCommand
            sqlcmd.CommandType = CommandType.Text
            sqlcmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")


            ' The filter is on NaibuID alone, with no office condition, and every column of the
            ' matching client rows is returned.
            sqlcmd.CommandText = "select * from M_CmmKomonsakiInfo where NaibuID = @NCode"
            Dim prm As SqlParameter
            ' A String is bound to an int parameter, so it is converted when the command executes.
            ' An NCode that is not an integer fails there, and that failure is not a SqlException,
            ' so it passes through the Catch unwrapped.
            prm = sqlcmd.Parameters.Add("@NCode", SqlDbType.Int)
            prm.Value = NCode

            adapter = New SqlDataAdapter(sqlcmd)
            ' Callers must use the table name exactly as spelled here, "DitailList".
            adapter.Fill(dataSet, "DitailList")
            retData.KomonData = dataSet

        Catch SqlEx As SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", SqlEx)
        Finally
            If adapter IsNot Nothing Then adapter.Dispose()
            If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
            If sqlConnection IsNot Nothing Then sqlConnection.Dispose()
        End Try

        Return retData

    End Function

    ''' <summary>
    ''' Returns, in the table "KomonsakiPermission", the distinct internal IDs of the office's
    ''' client rows that the user may see. A row qualifies when a permission record for this user
    ''' names either its own client ID or the client ID of its parent row.
    ''' </summary>
    Public Function GetKomonsakiPermission(ByVal userContext As UserContextData) As DataSet
        Dim sqlcmd As SqlCommand
        Dim sqlCnn As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim dataSet As New DataSet
        Dim sql As String

        ' The subquery pairs each client row with the client ID of its parent, found through
        ' ParentNaibuID in the same office. A row whose ParentKbn is 1 or NULL gets no parent,
        ' because the <> 1 test is not true for it, so it qualifies only through its own ID. For
        ' example, if row X has ParentKbn 2 and its ParentNaibuID points to a row of client Y, a
        ' permission on Y also returns X's NaibuID. DISTINCT removes repeats when a row matches
        ' through both routes or through several permission records.
        sql = _
            "SELECT DISTINCT K.NaibuID " & _
            "  FROM T_FwkKomonsakiPermission AS P " & _
            "  JOIN ( " & _
            "  SELECT K1.JimushoID , K1.NaibuID , K1.KomonsakiID , K2.KomonsakiID AS ParentKomonsakiID " & _
            "  FROM M_CmmKomonsakiInfo AS K1 " & _
            "  LEFT JOIN M_CmmKomonsakiInfo AS K2 " & _
            "    ON K1.JimushoID = K2.JimushoID " & _
            "   AND K1.ParentNaibuID = K2.NaibuID " & _
            "   AND K1.ParentKbn <> 1 " & _
            ") AS K " & _
            "    ON P.JimushoID = K.JimushoID " & _
            "   AND (P.KomonsakiID = K.KomonsakiID OR P.KomonsakiID = K.ParentKomonsakiID) " & _
            " WHERE P.JimushoID = @JimushoID " & _
            "   AND P.UserID = @UserID "
        ' Building the SQL string cannot raise a SqlException, so only the database work sits
        ' inside the Try.
        Try
            sqlCnn = Connection.Create("Pap05DB")
            sqlcmd = sqlCnn.CreateCommand
            sqlcmd.CommandType = CommandType.Text
            sqlcmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            sqlcmd.CommandText = sql
            Dim prm As SqlParameter

            prm = sqlcmd.Parameters.Add("@JimushoID", SqlDbType.VarChar, 10)
            prm.Value = userContext.JimushoID
            prm = sqlcmd.Parameters.Add("@userID", SqlDbType.VarChar)
            prm.Value = userContext.User.UserID

            adapter = New SqlDataAdapter(sqlcmd)
            ' No KomonsakiSelectResultData wrapper is used here. The DataSet is returned directly
            ' and holds the single column NaibuID, and it is empty when the user has no permission
            ' records.
            adapter.Fill(dataSet, "KomonsakiPermission")

        Catch SqlEx As SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", SqlEx)
        Finally
            If adapter IsNot Nothing Then adapter.Dispose()
            If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
            If sqlCnn IsNot Nothing Then sqlCnn.Dispose()
        End Try

        Return dataSet

    End Function

End Class
