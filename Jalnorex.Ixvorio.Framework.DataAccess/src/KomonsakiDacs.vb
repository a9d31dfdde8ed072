Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data

Namespace DataAccess

    ''' <summary>
    ''' Client lookups on M_CmmKomonsakiInfo (one row per client and fiscal year, NaibuID; the
    ''' previous year's row is ZennenNaibuID) and M_CmmKomonsakiShoriKbn (the client-year's state
    ''' in each subsystem).
    ''' </summary>
    Public Class KomonsakiUtilDac
        Inherits DacBase

        Private Function Params(ByVal jimushoID As String, ByVal naibuID As Integer, Optional ByVal subSystemID As String = "") As ParameterCollection
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@NaibuID", naibuID)
            p.Add("@SubSystemID", subSystemID)
            Return p
        End Function

        ''' <summary>Each client of the office once, in its latest year (table KomonsakiList: KomonsakiID, KomonsakiName, Kensakukey).</summary>
        Public Function GetKomonsakiListByPermission(ByVal jimushoID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As DataSet
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            ' The correlated subquery keeps, for each KomonsakiID, only the row with the largest
            ' NaibuID, so each client appears once. Example: rows with NaibuID 10 and 14 for one
            ' client return only row 14. The converter names the table KomonsakiList so Fill puts
            ' the rows there.
            Return ExecSelect(con, trans,
                "SELECT k.KomonsakiID, k.KomonsakiName, k.Kensakukey FROM M_CmmKomonsakiInfo k " &
                "WHERE k.JimushoID = @JimushoID AND k.NaibuID = (SELECT MAX(k2.NaibuID) FROM M_CmmKomonsakiInfo k2 " &
                "WHERE k2.JimushoID = k.JimushoID AND k2.KomonsakiID = k.KomonsakiID) ORDER BY k.KomonsakiID", p,
                Function()
                    Dim ds As New DataSet
                    ds.Tables.Add("KomonsakiList")
                    Return ds
                End Function, dataVersion)
        End Function

        ''' <summary>The closing month and day of the client-year: {ShimebiMonth, ShimebiDay} (0 when unknown).</summary>
        Public Function GetShimebi(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer()
            ' CType(Nothing, GetDataSet) selects the DataSet overload, which a bare Nothing could
            ' not choose between the two delegate overloads. The rows land in an untyped table
            ' "Table".
            Dim ds As DataSet = ExecSelect(con, trans, "SELECT ShimebiMonth, ShimebiDay FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID",
                                           Params(jimushoID, naibuID), CType(Nothing, GetDataSet), dataVersion)
            ' Both values start at 0. A missing row returns {0, 0}, and a NULL column leaves its
            ' own slot at 0. Example: month 3 with a NULL day gives {3, 0}.
            Dim result As Integer() = {0, 0}
            If ds.Tables(0).Rows.Count > 0 Then
                Dim r As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(r(0)) Then result(0) = CInt(r(0))
                If Not IsDBNull(r(1)) Then result(1) = CInt(r(1))
            End If
            Return result
        End Function

        ''' <summary>The subsystem's data version for the client-year (0 when it has no row).</summary>
        Public Function GetSubSystemDataVersion(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal subSystemID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            Dim v As Object = ExecScalar(con, trans, "SELECT DataVersion FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID AND SubSystemID = @SubSystemID",
                                         Params(jimushoID, naibuID, subSystemID), 0)
            ' ExecuteScalar gives Nothing when no processing row exists and DBNull when
            ' DataVersion is NULL. Both become 0.
            Return If(v Is Nothing OrElse IsDBNull(v), 0, CInt(v))
        End Function

        ''' <summary>
        ''' The client-year as the subsystem sees it: basic years from the client row, the
        ''' subsystem's own years from its processing row (the basic years where it has none).
        ''' </summary>
        Public Function GetSubSystemKomonData(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal subSystemID As String, ByVal dataVersion As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As SubSystemKomonSearchData
            ' The LEFT JOIN keeps the client row when the subsystem has no processing row. In that
            ' case the Sub columns come back NULL.
            Dim ds As DataSet = ExecSelect(con, trans,
                "SELECT k.NaibuID, k.FromJigyoNendo, k.ToJigyoNendo, k.ShimebiMonth, k.ShimebiDay, " &
                "s.FromJigyoNendo AS SubFromJigyoNendo, s.ToJigyoNendo AS SubToJigyoNendo FROM M_CmmKomonsakiInfo k " &
                "LEFT JOIN M_CmmKomonsakiShoriKbn s ON s.JimushoID = k.JimushoID AND s.NaibuID = k.NaibuID AND s.SubSystemID = @SubSystemID " &
                "WHERE k.JimushoID = @JimushoID AND k.NaibuID = @NaibuID", Params(jimushoID, naibuID, subSystemID), CType(Nothing, GetDataSet), dataVersion)
            ' NaibuID is taken from the argument, so a client-year that does not exist still
            ' returns an object carrying the asked NaibuID and default values.
            Dim data As New SubSystemKomonSearchData With {.NaibuID = naibuID}
            If ds.Tables(0).Rows.Count = 0 Then Return data
            Dim r As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(r("FromJigyoNendo")) Then data.FromBasicJigyoNendo = CDate(r("FromJigyoNendo"))
            If Not IsDBNull(r("ToJigyoNendo")) Then data.ToBasicJigyoNendo = CDate(r("ToJigyoNendo"))
            ' A NULL SubFromJigyoNendo, whether the processing row is missing or its column is
            ' empty, makes the subsystem's years equal the basic years just read.
            data.FromJigyoNendo = If(IsDBNull(r("SubFromJigyoNendo")), data.FromBasicJigyoNendo, CDate(r("SubFromJigyoNendo")))
            data.ToJigyoNendo = If(IsDBNull(r("SubToJigyoNendo")), data.ToBasicJigyoNendo, CDate(r("SubToJigyoNendo")))
            If Not IsDBNull(r("ShimebiMonth")) Then data.ShimebiMonth = CInt(r("ShimebiMonth"))
            If Not IsDBNull(r("ShimebiDay")) Then data.ShimebiDay = CInt(r("ShimebiDay"))
            Return data
        End Function

        ''' <summary>The client-year row (table KomonsakiInfo), empty when there is none.</summary>
        Public Function GetKomonsakiInfo(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As DataRow
            Dim ds As DataSet = ExecSelect(con, trans, "SELECT * FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID",
                                           Params(jimushoID, naibuID), CType(Nothing, GetDataSet), 0)
            ' With no row the result is Nothing, so callers must check before indexing. The
            ' returned row stays attached to the table of the DataSet filled here.
            Return If(ds.Tables(0).Rows.Count = 0, Nothing, ds.Tables(0).Rows(0))
        End Function

        ''' <summary>The next year's NaibuID of the client-year (the row whose ZennenNaibuID it is), 0 when none.</summary>
        Public Function GetNextNaibuID(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            ' The next year is the row that names this NaibuID as its ZennenNaibuID. A row
            ' pointing at itself is excluded, and MIN picks the smallest when several qualify.
            ' Example: row 14 with ZennenNaibuID 10 makes GetNextNaibuID(10) return 14. When
            ' nothing matches, MIN gives NULL and the method returns 0.
            Dim v As Object = ExecScalar(con, trans, "SELECT MIN(NaibuID) FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND ZennenNaibuID = @NaibuID AND NaibuID <> @NaibuID",
                                         Params(jimushoID, naibuID), 0)
            Return If(v Is Nothing OrElse IsDBNull(v), 0, CInt(v))
        End Function

        ''' <summary>The processing rows of the client-year (M_CmmKomonsakiShoriKbn).</summary>
        Public Function GetShoriKbnList(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As DataSet
            ' The rows fill an untyped table "Table"; there is one row per subsystem that has a
            ' processing row for the client-year.
            Return ExecSelect(con, trans, "SELECT SubSystemID, NaibuID, DataVersion, SubSystemUseFlg, FromJigyoNendo, ToJigyoNendo FROM M_CmmKomonsakiShoriKbn " &
                              "WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID", Params(jimushoID, naibuID), CType(Nothing, GetDataSet), 0)
        End Function

        ''' <summary>The clients of the office in their latest year that the user may see (table KomonsakiList).</summary>
        Public Function GetKomonsakiList(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As DataSet
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@UserID", userID)
            ' A client is listed when the user's M_FwkUser row has KomonsakiPermissionFlg = 1,
            ' which grants every client, or when T_FwkKomonsakiPermission holds a row for that
            ' user and client. Either way only the client's largest NaibuID is returned.
            Return ExecSelect(con, trans,
                "SELECT k.NaibuID, k.KomonsakiID, k.KomonsakiName, k.HyojiName, k.Kensakukey, k.HojinKojinKbn, k.FromJigyoNendo, k.ToJigyoNendo, " &
                "k.TantoshaName1, k.TantoshaName2, k.TantoshaName3 " &
                "FROM M_CmmKomonsakiInfo k WHERE k.JimushoID = @JimushoID AND k.NaibuID = (SELECT MAX(k2.NaibuID) FROM M_CmmKomonsakiInfo k2 " &
                "WHERE k2.JimushoID = k.JimushoID AND k2.KomonsakiID = k.KomonsakiID) " &
                "AND (EXISTS (SELECT * FROM M_FwkUser u WHERE u.JimushoID = k.JimushoID AND u.UserID = @UserID AND u.KomonsakiPermissionFlg = 1) " &
                "OR EXISTS (SELECT * FROM T_FwkKomonsakiPermission t WHERE t.JimushoID = k.JimushoID AND t.KomonsakiID = k.KomonsakiID AND t.UserID = @UserID)) " &
                "ORDER BY k.KomonsakiID", p,
                Function()
                    Dim ds As New DataSet
                    ds.Tables.Add("KomonsakiList")
                    Return ds
                End Function, 0)
        End Function

        ''' <summary>The NaibuIDs of the client's group: itself and the clients whose parent it is.</summary>
        Public Function GetGroupNaibuIDs(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As DataSet
            ' Only direct children are included, the rows whose ParentNaibuID equals the given
            ' NaibuID. Children of those children are not. The given NaibuID is returned too when
            ' its row exists, all in ascending order.
            Return ExecSelect(con, trans, "SELECT NaibuID FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND (NaibuID = @NaibuID OR ParentNaibuID = @NaibuID) ORDER BY NaibuID",
                              Params(jimushoID, naibuID), CType(Nothing, GetDataSet), 0)
        End Function

    End Class

    ''' <summary>The tables of each subsystem (M_FwkDataList).</summary>
    Public Class DataListDac
        Inherits DacBase

        Public Function ExistTable(ByVal tableName As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Boolean
            Dim p As New ParameterCollection
            p.Add("@TableName", tableName)
            ' OBJECT_ID returns NULL for an unknown name, which gives a count of 0. SYSOBJECTS
            ' holds every object kind of the connection's current database, so a view or procedure
            ' of that name also counts.
            Return CInt(ExecScalar(con, trans, "SELECT COUNT(*) FROM SYSOBJECTS WHERE ID = OBJECT_ID(@TableName)", p, 0)) > 0
        End Function

        ''' <summary>The subsystem's data list, of all subsystems for Nothing (table DataList: TableName, SubSystemID, TableAttribute, NendoKbn, Option2-5).</summary>
        Public Function GetDataList(ByVal subSystemID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As DataListResultData
            Dim p As New ParameterCollection
            ' The parameter is always defined, with "" for Nothing. The WHERE clause is appended
            ' only when subSystemID is not Nothing, so an empty string filters on SubSystemID = ''
            ' instead of listing everything.
            p.Add("@SubSystemID", If(subSystemID, ""))
            Dim ds As DataSet = ExecSelect(con, trans, "SELECT TableName, SubSystemID, TableAttribute, NendoKbn, Option2, Option3, Option4, Option5 " &
                                           "FROM M_FwkDataList" & If(subSystemID Is Nothing, "", " WHERE SubSystemID = @SubSystemID") & " ORDER BY TableName", p,
                                           Function()
                                               Dim d As New DataSet
                                               d.Tables.Add("DataList")
                                               Return d
                                           End Function, 0)
            ' The filled DataSet is kept next to the converted array, so callers can use either
            ' form.
            Dim result As New DataListResultData With {.DataList = ds}
            Dim list As New List(Of DataListResultData.DataListData)
            For Each r As DataRow In ds.Tables(0).Rows
                Dim d As New DataListResultData.DataListData
                ' TableName, SubSystemID and TableAttribute are read with CStr and no NULL test,
                ' so every M_FwkDataList row is expected to have them.
                d.TableName = CStr(r("TableName"))
                d.SubSystemID = CStr(r("SubSystemID"))
                d.TableAttribute = CStr(r("TableAttribute"))
                ' NendoKbn goes through CBool, so a true bit or any non-zero number gives 1.
                ' False, zero and NULL give 0.
                d.NendoKbn = If(IsDBNull(r("NendoKbn")), 0, If(CBool(r("NendoKbn")), 1, 0))
                ' Each NULL option becomes "", so DataListData never holds DBNull.
                d.Option2 = If(IsDBNull(r("Option2")), "", CStr(r("Option2")))
                d.Option3 = If(IsDBNull(r("Option3")), "", CStr(r("Option3")))
                d.Option4 = If(IsDBNull(r("Option4")), "", CStr(r("Option4")))
                d.Option5 = If(IsDBNull(r("Option5")), "", CStr(r("Option5")))
                list.Add(d)
            Next
            result.DataListDatas = list.ToArray()
            Return result
        End Function

    End Class

    ''' <summary>The data versions of each subsystem (T_FwkVersionControl).</summary>
    Public Class VersionControlDac
        Inherits DacBase

        ''' <summary>The office's versions of the subsystem below toDataVersion, newest first.</summary>
        Public Function GetOldVersionList(ByVal user As UserContextData, ByVal subSystemID As String, ByVal toDataVersion As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As DataSet
            Dim p As New ParameterCollection
            ' Only the office of the context is used from the user data.
            p.Add("@JimushoID", user.JimushoID)
            p.Add("@SubSystemID", subSystemID)
            p.Add("@DataVersion", toDataVersion)
            ' The comparison is strict: toDataVersion 5 returns versions 4, 3 and lower, never 5
            ' itself.
            Return ExecSelect(con, trans, "SELECT SubSystemID, DataVersion, Revision, DisplayVersion FROM T_FwkVersionControl " &
                              "WHERE JimushoID = @JimushoID AND SubSystemID = @SubSystemID AND DataVersion < @DataVersion ORDER BY DataVersion DESC", p, CType(Nothing, GetDataSet), 0)
        End Function

        ''' <summary>All versions of the subsystem, newest first.</summary>
        Public Function GetVersionList(ByVal jimushoID As String, ByVal subSystemID As String) As DataSet
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@SubSystemID", subSystemID)
            ' No connection is passed, so the query runs on a Pap05DB connection that DacBase
            ' opens and closes for it.
            Return ExecSelect("SELECT SubSystemID, DataVersion, Revision, DisplayVersion, LastUpdateTime FROM T_FwkVersionControl " &
                              "WHERE JimushoID = @JimushoID AND SubSystemID = @SubSystemID ORDER BY DataVersion DESC", p, CType(Nothing, GetDataSet), 0)
        End Function

    End Class

    ''' <summary>The office's e-filing licences as the database holds them (M_DssLicenceInfo: PackageID, DataVersion).</summary>
    Public Class DssLicenceInfoDac
        Inherits DacBase

        Public Function GetDssLicenceInfo(ByVal jimushoID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As DataSet
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            ' The rows fill an untyped table "Table", one per licence row of the office.
            Return ExecSelect(con, trans, "SELECT PackageID, DataVersion FROM M_DssLicenceInfo WHERE JimushoID = @JimushoID", p, CType(Nothing, GetDataSet), 0)
        End Function

    End Class

    ''' <summary>Signed-in users (T_FwkLoginUser).</summary>
    Public Class LoginUserDac
        Inherits DacBase

        ''' <summary>The office's signed-in users (table LoginUser).</summary>
        Public Function SelectLoginALL(ByVal jimushoID As String) As DataSet
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            ' The converter names the table LoginUser so Fill puts the rows there rather than in
            ' "Table".
            Return ExecSelect("SELECT JimushoID, UserID, LoginAccount, TerminalGuid, LastUpdateTime FROM T_FwkLoginUser WHERE JimushoID = @JimushoID", p,
                              Function()
                                  Dim ds As New DataSet
                                  ds.Tables.Add("LoginUser")
                                  Return ds
                              End Function, 0)
        End Function

        ''' <summary>Removes the office's sign-ins not renewed for timeOut minutes.</summary>
        Public Function GarbageLoginUser(ByVal jimushoID As String, ByVal timeOut As Integer) As Integer
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            ' The limit uses this process's local clock. Example: timeOut 30 at 10:00 gives 09:30,
            ' and every sign-in of the office last renewed before 09:30 is deleted.
            p.Add("@Limit", DateTime.Now.AddMinutes(-timeOut))
            ' The result is the number of sign-in rows removed; 0 when none were older than the
            ' limit.
            Return ExecDelete("DELETE FROM T_FwkLoginUser WHERE JimushoID = @JimushoID AND LastUpdateTime < @Limit", p, 0)
        End Function

    End Class

End Namespace
