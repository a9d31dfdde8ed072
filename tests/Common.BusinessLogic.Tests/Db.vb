Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

''' <summary>Rows of the office TestH11 that the tests make, and their removal.</summary>
Friend Module Db

    ''' <summary>
    ''' Every row the helpers insert or delete is keyed by this office ID, so Reset can clear one
    ''' test's data with a single JimushoID filter per table.
    ''' </summary>
    Public Const Office As String = "TestH11"
    ''' <summary>
    ''' The one user that Reset creates, Ctx signs in as and Permit grants clients to.
    ''' </summary>
    Public Const User As String = "h11user"

    ''' <summary>
    ''' Reset deletes the test office's rows from exactly these tables, so a table a test writes
    ''' into must be listed here or its rows carry over into the next test.
    ''' </summary>
    Private ReadOnly OfficeTables As String() = {
        "M_CmmJimushoInfo", "M_FwkUser", "M_CmmKomonsakiInfo", "M_CmmKomonsakiShoriKbn", "M_CmmMyKomonsakiInfo",
        "M_CmmMylink", "M_ZaiSystemInfo", "M_CmmSideMenuInfo", "M_CmmKomonsakiValue", "T_FwkSubSystemPermission",
        "T_FwkKomonsakiPermission", "T_FwkFuncPermission", "M_FwkSystemControl", "T_FwkExclusion", "T_FwkLoginUser",
        "M_FwkSystemInfo", "M_FwkConvertManagement", "M_CmmZaimuInyoKomonsaki", "M_CmmBackupInfo", "M_CmmZeirishiho3321", "M_CmmZeirishiho3321H200901",
        "M_CmmZeirishiho3321Meisai", "M_CmmZeirishiho3321MeisaiH200901"}

    ''' <summary>A context of the test user in the test office, with the client naibuID chosen.</summary>
    Public Function Ctx(Optional ByVal naibuID As Integer = 0) As UserContextData
        ' A new context is built on every call, so a test may change one without touching later
        ' calls; the default naibuID of 0 leaves no client chosen.
        Dim c As New UserContextData
        c.JimushoID = Office
        c.User.UserID = User
        c.Komonsaki.NaibuID = naibuID
        Return c
    End Function

    ''' <summary>Runs sql with @p0, @p1 ... bound to values.</summary>
    Public Function Exec(ByVal sql As String, ByVal ParamArray values As Object()) As Object
        ' Each call opens and disposes its own connection, so no transaction spans two calls and
        ' each statement stands on its own.
        Using con As SqlConnection = Connection.Create("Pap05DB")
            con.Open()
            Using cmd As New SqlCommand(sql, con)
                ' Values bind by position: Exec(sql, a, b) sets @p0 = a and @p1 = b, and a Nothing
                ' value is sent as DBNull so the column gets SQL NULL.
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                Next
                ' Gives the first column of the first row, or Nothing when no row comes back;
                ' callers of DELETE and INSERT ignore it.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Removes every row of the test office, then adds the office and its user.</summary>
    Public Sub Reset(Optional ByVal kanryoHyoji As Boolean = False)
        ' Clearing first makes each test start from an empty office no matter what an earlier or
        ' failed test left behind.
        For Each t As String In OfficeTables
            Exec("DELETE FROM " & t & " WHERE JimushoID = @p0", Office)
        Next
        ' The menu tests read back ExportFolderPath '/tmp/h11', and KanryoHyojiKbn is False unless
        ' the caller asks otherwise.
        Exec("INSERT INTO M_CmmJimushoInfo (JimushoID, JimushoName, ZipCode, Tel, KanryoHyojiKbn, ExportFolderPath) VALUES (@p0, N'H11事務所', '100-0001', '03-0000-0000', @p1, '/tmp/h11')", Office, kanryoHyoji)
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, Password, WindowsAccount, AdminiPermission, KomonsakiPermissionFlg, FuncPermissionFlg, FormMode) VALUES (@p0, @p1, N'試験 太郎', 'pw', 'win', 1, 0, 0, 0)", Office, User)
    End Sub

    Public Sub Client(ByVal naibuID As Integer, ByVal komonsakiID As String, ByVal fromNendo As Date, ByVal toNendo As Date,
                      Optional ByVal tanto1 As String = Nothing, Optional ByVal tanto2 As String = Nothing,
                      Optional ByVal kojin As Boolean = False, Optional ByVal zennenNaibuID As Integer = 0)
        ' Without CObj, the If would type as Integer and turn Nothing into 0. With it,
        ' zennenNaibuID 0 is stored as NULL and 1100 as 1100. The name is built from the ID, for
        ' example 顧問先11011.
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, HojinKojinKbn, FromJigyoNendo, ToJigyoNendo, TantoshaName1, TantoshaName2, ZennenNaibuID, ParentKbn) " &
             "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, 1)",
             Office, naibuID, komonsakiID, "顧問先" & komonsakiID, kojin, fromNendo, toNendo, tanto1, tanto2, If(zennenNaibuID = 0, Nothing, CObj(zennenNaibuID)))
    End Sub

    Public Sub ShoriKbn(ByVal naibuID As Integer, ByVal subSystemID As String, ByVal useFlg As Boolean, ByVal shorijokyo As Boolean,
                        ByVal fromNendo As Date, ByVal toNendo As Date, Optional ByVal dataVersion As Integer = 1)
        ' The VALUES order differs from the argument order: @p7 (dataVersion) fills DataVersion,
        ' and @p5 and @p6 fill the two year dates.
        Exec("INSERT INTO M_CmmKomonsakiShoriKbn (JimushoID, NaibuID, SubSystemID, SubSystemUseFlg, ShorijokyoKbn, DataVersion, FromJigyoNendo, ToJigyoNendo) VALUES (@p0, @p1, @p2, @p3, @p4, @p7, @p5, @p6)",
             Office, naibuID, subSystemID, useFlg, shorijokyo, fromNendo, toNendo, dataVersion)
    End Sub

    ''' <summary>Lets the test user see the client.</summary>
    Public Sub Permit(ByVal komonsakiID As String)
        ' Permission is granted by the client's KomonsakiID, not by its NaibuID, so it covers
        ' every year row that shares that ID.
        Exec("INSERT INTO T_FwkKomonsakiPermission (JimushoID, KomonsakiID, UserID) VALUES (@p0, @p1, @p2)", Office, komonsakiID, User)
    End Sub

    ''' <summary>
    ''' Select() with no filter returns every row of the table at index table, the first table by
    ''' default, as an array.
    ''' </summary>
    Public Function Rows(ByVal ds As DataSet, Optional ByVal table As Integer = 0) As DataRow()
        Return ds.Tables(table).Select()
    End Function

End Module
