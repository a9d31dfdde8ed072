Imports System.Data.SqlClient
Imports System.IO
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Xunit

''' <summary>The backup jobs as the screens run them, through Backup's gateways and DBRestore.exe.</summary>
Public Class BackupTests

    ''' <summary>The whole database backed up to a folder comes back, over a later change, by DBRestore.exe.</summary>
    <Fact>
    Public Sub WholeDatabaseRestoreBringsBackChangedData()
        Db.Reset(1401)
        Dim gw As New CmmDataBaseBackupRestoreDeleteLogicGW
        Dim bak As String = Path.Combine(Db.Folder("whole"), "ePAPDatabase.bak")
        ' The backup is written to a file; the header check must not mark it as an old-environment
        ' database.
        gw.DBBackup(Db.Ctx(), bak)
        Assert.False(gw.CheckDBBackupHeaderAndVersion(Db.Ctx(), bak).IsOldEnvironmentDatabase)

        ' The name is changed after the backup, so only the restore can bring the old name back.
        Db.Exec("UPDATE M_CmmKomonsakiInfo SET KomonsakiName = N'変更後' WHERE JimushoID = @p0", Db.Office)
        ' The restore is run through its Main entry and must return 0.
        Assert.Equal(0, Jalnorex.Ixvorio.DBRestore.DBRestore.Main({bak, "NoBackupDrive"}))

        Assert.Equal("顧問先1401", Db.ClientName(1401))
    End Sub

    ''' <summary>One client's tables exported (bcp) and imported back restore that client alone.</summary>
    <Fact>
    Public Sub ClientRestoreBringsBackThatClientsRows()
        Db.Reset(1411, 1412)
        ' Puts the stubs/SqlServer folder, two levels above the test's base directory, first on
        ' PATH, so executables there are found before the system's.
        Dim stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "stubs", "SqlServer"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Dim gw As New CmmImportExportLogicGW
        Dim dir As String = Db.Folder("client")
        ' Exports only client 1411's rows of the two tables, one .TXT per table, each with Code 0.
        For Each table As String In {"M_CmmKomonsakiInfo", "M_CmmKomonsakiShoriKbn"}
            Assert.Equal(0, gw.CsvExport(Db.Ctx(), "BACKUP", table, {"1411"}, Path.Combine(dir, table & ".TXT")).Code)
        Next

        ' Changes the name of every client of the office and deletes 1411's ShoriKbn rows, so the
        ' restore must put back both kinds of change.
        Db.Exec("UPDATE M_CmmKomonsakiInfo SET KomonsakiName = N'変更後' WHERE JimushoID = @p0", Db.Office)
        Db.Exec("DELETE FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @p0 AND NaibuID = 1411", Db.Office)
        ' The "CMM" entry restores and updates the same client from the export folder.
        Dim import As New CmmImportInfoCollection
        import.Add("CMM")
        With import("CMM")
            .BackupNaibuID = {"1411"}
            .UpdateNaibuID = {"1411"}
            .MeltFolPath = dir
        End With
        import.DelKomonsakiID = "K1411"
        gw.CsvImport(Db.Ctx(), "RESTORE", import, Nothing)

        Assert.Equal("顧問先1411", Db.ClientName(1411))
        Assert.Equal(1, Db.ShoriKbnCount(1411))
        ' Client 1412 keeps the changed name, showing that the restore touched client 1411 alone.
        Assert.Equal("変更後", Db.ClientName(1412))
    End Sub

    ''' <summary>A client restore on a client-server install (LocalType 0) stages its files in the user's own folder and leaves another user's staged files alone.</summary>
    <Fact>
    Public Sub ClientRestoreLeavesAnotherUsersStagedFiles()
        Db.Reset(1421)
        Dim stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "stubs", "SqlServer"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Dim gw As New CmmImportExportLogicGW
        Dim dir As String = Db.Folder("staged")
        Assert.Equal(0, gw.CsvExport(Db.Ctx(), "BACKUP", "M_CmmKomonsakiInfo", {"1421"}, Path.Combine(dir, "M_CmmKomonsakiInfo.TXT")).Code)
        Dim epap As String = Db.Folder("staged-epap") & Path.DirectorySeparatorChar
        ' Stages an empty file in another user's folder under COM/RCP/TMP; the assertion at the
        ' end needs it untouched.
        Dim other As String = Path.Combine(epap, "COM", "RCP", "TMP", "otheruser", "M_CmmKomonsakiInfo.TXT")
        Directory.CreateDirectory(Path.GetDirectoryName(other))
        File.WriteAllText(other, "")
        Dim import As New CmmImportInfoCollection
        import.Add("CMM")
        With import("CMM")
            .BackupNaibuID = {"1421"}
            .UpdateNaibuID = {"1421"}
            .MeltFolPath = dir
        End With
        import.DelKomonsakiID = "K1421"

        ' Saves the two registry settings and restores them in Finally, so later tests see the old
        ' values even if the import throws.
        Dim oldType As String = RegUtil.GetSettingString("LocalType", "SystemInfo")
        Dim oldFolder As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
        RegUtil.SaveSettingString("LocalType", "0", "SystemInfo")
        RegUtil.SaveSettingString("ePAPFolder", epap, "SystemInfo")
        Try
            gw.CsvImport(Db.Ctx(), "RESTORE", import, Nothing)
        Finally
            RegUtil.SaveSettingString("LocalType", oldType, "SystemInfo")
            RegUtil.SaveSettingString("ePAPFolder", oldFolder, "SystemInfo")
        End Try

        Assert.Equal("顧問先1421", Db.ClientName(1421))
        Assert.True(File.Exists(other))
    End Sub

    ''' <summary>A whole-database job's history row, written as the job writes it, is counted by the history screen.</summary>
    <Fact>
    Public Sub HistoryListsTheJobDone()
        ' Clears the office's history rows in the log database so the count below must be exactly
        ' 1.
        Db.ExecOn("Pap05LogDB", "DELETE FROM T_CmmBackupDataHistory WHERE JimushoID = @p0", Db.Office)
        Dim gw As New CmmDataBaseBackupRestoreDeleteLogicGW
        Dim history As DataSet = gw.GetAllDataHistory(Db.Ctx()).DataHistoryDS
        ' The returned DataSet serves as the template of the history rows; it is emptied before
        ' the one test row is added.
        history.Tables(0).Rows.Clear()
        Dim row As DataRow = history.Tables(0).Rows.Add(history.Tables(0).Select())
        row("JimushoID") = Db.Office
        row("BRKbn") = 0
        row("KomonsakiName") = "データベースのバックアップ"
        row("BRUpdate") = Now
        row("BackupDrive") = "/tmp"
        row("BackupDriveKind") = "固定ディスク"
        gw.InsertDataHistory(Db.Ctx(), history)

        ' Counts with kind "0" and empty filters; the count is the first cell of the first row.
        Dim count As Object = New CmmDataListHistoryLogicGW().GetCmmDataListHistoryCount(Db.Ctx(), "0", "", "", "").CmmDataListHistoryDs.Tables(0).Rows(0)(0)
        Assert.Equal(1, CInt(count))
        Dim written As DataRow() = gw.GetAllDataHistory(Db.Ctx()).DataHistoryDS.Tables(0).Select("JimushoID = '" & Db.Office & "'")
        Assert.Equal("データベースのバックアップ", written(0)("KomonsakiName"))
    End Sub

    ''' <summary>The restore's internal-ID counter raised on the caller's connection and transaction is kept when the caller commits.</summary>
    <Fact>
    Public Sub CounterRaisedInTheCallersTransactionIsCommitted()
        Db.Exec("DELETE FROM M_FwkSaibanList WHERE JimushoID = @p0", Db.Office)
        ' Sets the counter to 120 so that the raise to 150 is a visible change.
        Db.Exec("INSERT INTO M_FwkSaibanList (JimushoID, NumberKey, CurrentNumber) VALUES (@p0, 'NaibuID', 120)", Db.Office)
        Using con As SqlConnection = Connection.Create("Pap05DB")
            con.Open()
            Dim trans As SqlTransaction = con.BeginTransaction()
            Assert.True(New FwkSaibanUpdateDac().UpdateSaibanList(Db.Ctx(), 150, con, trans))
            trans.Commit()
        End Using
        ' The counter is read back after commit on a fresh command, outside the closed connection,
        ' so 150 proves the caller's commit kept it.
        Assert.Equal(150, CInt(Db.Exec("SELECT CurrentNumber FROM M_FwkSaibanList WHERE JimushoID = @p0 AND NumberKey = 'NaibuID'", Db.Office)))
    End Sub

End Class
