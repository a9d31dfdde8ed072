Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Xunit

''' <summary>The version row that a program backup exports and its restore imports (frmCmmProgramListProgress).</summary>
Public Class ProgramRestoreVersionTests

    ''' <summary>The restored row keeps its display version, which names the program's backup archives.</summary>
    <Fact>
    Public Sub ProgramRestoreKeepsTheDisplayVersion()
        Db.Exec("DELETE FROM T_FwkVersionControl WHERE JimushoID = @p0", Db.Office)
        Db.Exec("INSERT INTO T_FwkVersionControl (JimushoID, SubSystemID, DataVersion, Revision, DisplayVersion) VALUES (@p0, 'Zai', 2026, '1.2.0', '1.2.0')", Db.Office)
        Dim gw As New CmmDataListProgressLogicGW
        Dim exported As DataTable = gw.GetExportDataLogic(Db.Ctx(), "T_FwkVersionControl", Nothing).CmmExportDataDS.Tables(0)

        ' The backup's text file: the column names, then each value as text (a row version empty).
        Dim txt As New DataTable("T_FwkVersionControl")
        For Each c As DataColumn In exported.Columns
            txt.Columns.Add(CStr(c.Ordinal))
        Next
        txt.Rows.Add(exported.Columns.Cast(Of DataColumn)().Select(Function(c) CObj(c.ColumnName)).ToArray())
        For Each r As DataRow In exported.Select("SubSystemID = 'Zai'")
            txt.Rows.Add(r.ItemArray.Select(Function(v) CObj(If(TypeOf v Is Byte() OrElse IsDBNull(v), "", CStr(v)))).ToArray())
        Next
        Dim ds As New DataSet
        ds.Tables.Add(txt)

        Assert.Equal("SUCCESS", gw.SetImportDataLogic2(Db.Ctx(), ds, Db.Office, "Zai", 2026))
        Assert.Equal("1.2.0", Db.Exec("SELECT DisplayVersion FROM T_FwkVersionControl WHERE JimushoID = @p0 AND SubSystemID = 'Zai'", Db.Office))
    End Sub

End Class
