Imports System.Data.SqlClient
Imports System.IO
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

''' <summary>The rows of office TestH14 that the tests make, and a work folder.</summary>
Friend Module Db

    Public Const Office As String = "TestH14"

    Public Function Ctx() As UserContextData
        LoadSettings()
        Dim c As New UserContextData With {.JimushoID = Office}
        c.User.UserID = "h14user"
        Return c
    End Function

    ''' <summary>Runs sql on the database with @p0, @p1 ... bound to values; the first value of the first row.</summary>
    Public Function Exec(ByVal sql As String, ByVal ParamArray values As Object()) As Object
        Return ExecOn("Pap05DB", sql, values)
    End Function

    Public Function ExecOn(ByVal database As String, ByVal sql As String, ByVal ParamArray values As Object()) As Object
        Using con As SqlConnection = Connection.Create(database)
            con.Open()
            Using cmd As New SqlCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Empties the office's client tables, then adds the clients (naibuID, "K" & naibuID) with one Zai row each.</summary>
    Public Sub Reset(ByVal ParamArray naibuIDs As Integer())
        LoadSettings()
        For Each t As String In {"M_CmmKomonsakiInfo", "M_CmmKomonsakiShoriKbn"}
            Exec("DELETE FROM " & t & " WHERE JimushoID = @p0", Office)
        Next
        For Each n As Integer In naibuIDs
            Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, HojinKojinKbn, ParentKbn, FromJigyoNendo, ToJigyoNendo) VALUES (@p0, @p1, @p2, @p3, 0, 1, '2024-04-01', '2025-03-31')",
                 Office, n, "K" & n, "顧問先" & n)
            Exec("INSERT INTO M_CmmKomonsakiShoriKbn (JimushoID, NaibuID, SubSystemID, SubSystemUseFlg, DataVersion, FromJigyoNendo, ToJigyoNendo) VALUES (@p0, @p1, 'Zai', 1, 1, '2024-04-01', '2025-03-31')",
                 Office, n)
        Next
    End Sub

    ''' <summary>Loads the registry settings that the start puts in place (bin/registry.reg of test.sh) once, as Ixvorio.exe does.</summary>
    Public Sub LoadSettings()
        Static loaded As Boolean
        If Not loaded Then Pap05Main.Program.ImportRegistry(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry.reg"))
        loaded = True
    End Sub

    Public Function ClientName(ByVal naibuID As Integer) As Object
        Return Exec("SELECT KomonsakiName FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0 AND NaibuID = @p1", Office, naibuID)
    End Function

    Public Function ShoriKbnCount(ByVal naibuID As Integer) As Integer
        Return CInt(Exec("SELECT COUNT(*) FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @p0 AND NaibuID = @p1", Office, naibuID))
    End Function

    ''' <summary>An empty work folder of the tests.</summary>
    Public Function Folder(ByVal name As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "h14-backup-tests", name)
        If Directory.Exists(path) Then Directory.Delete(path, True)
        Directory.CreateDirectory(path)
        Return path
    End Function

End Module
