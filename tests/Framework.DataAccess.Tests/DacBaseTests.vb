Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Xunit

''' <summary>DacBase on the counter table M_FwkSaibanList of Pap05DB, under an office of its own.</summary>
Public Class DacBaseTests

    ''' <summary>
    ''' Every counter row these tests write carries this office ID, so the deletes keyed on it clear
    ''' only rows that belong to these tests.
    ''' </summary>
    Private Const Office As String = "TestH7"

    ''' <summary>A DAC as the parts write them; the SQL spells the parameters in other cases.</summary>
    Private Class CounterDac
        Inherits DacBase

        Private Function Params(ByVal key As String, Optional ByVal number As Integer = 0) As ParameterCollection
            Dim p As New ParameterCollection
            p.Add("@JimushoID", Office)
            p.Add("@NumberKey", key)
            p.Add("@CurrentNumber", number)
            Return p
        End Function

        Public Function Insert(ByVal con As SqlConnection, ByVal tr As SqlTransaction, ByVal key As String, ByVal number As Integer) As Integer
            Return ExecInsert(con, tr, "INSERT INTO M_FwkSaibanList (JimushoID, NumberKey, CurrentNumber) VALUES (@jimushoid, @NUMBERKEY, @currentNumber)", Params(key, number), 0)
        End Function

        ''' <summary>Parameters added by name first and given their values afterwards, as most DACs do.</summary>
        Public Function Update(ByVal con As SqlConnection, ByVal tr As SqlTransaction, ByVal key As String, ByVal number As Integer) As Integer
            ' Each parameter is added with no value. It is then looked up through Items, Item and
            ' the default indexer, each time with a different casing. All three lookups must reach
            ' the same entry, or the update would run with an empty parameter and affect no row.
            Dim p As New ParameterCollection
            p.Add("@JimushoID")
            p.Add("@NumberKey")
            p.Add("@CurrentNumber")
            p.Items("@jimushoid").Value = Office
            p.Item("@NUMBERKEY").Value = key
            p("@CurrentNumber").Value = number
            Return ExecUpdate(con, tr, "UPDATE M_FwkSaibanList SET CurrentNumber = @CurrentNumber WHERE JimushoID = @JimushoID AND NumberKey = @NumberKey", p, 0)
        End Function

        ''' <summary>
        ''' Delete is called before and after each test, so a run that stopped halfway leaves
        ''' nothing behind for the next one. It returns the number of rows removed.
        ''' </summary>
        Public Function Delete(ByVal con As SqlConnection, ByVal tr As SqlTransaction, ByVal key As String) As Integer
            Return ExecDelete(con, tr, "DELETE FROM M_FwkSaibanList WHERE JimushoID = @JimushoID AND NumberKey = @NumberKey", Params(key), 0)
        End Function

        ''' <summary>
        ''' The scalar comes back as Object. When no row matches, the tests expect Nothing, so CInt
        ''' is applied only where a row is known to exist.
        ''' </summary>
        Public Function Number(ByVal con As SqlConnection, ByVal tr As SqlTransaction, ByVal key As String) As Object
            Return ExecScalar(con, tr, "SELECT CurrentNumber FROM M_FwkSaibanList WHERE JimushoID = @JimushoID AND NumberKey = @NumberKey", Params(key), 0)
        End Function

        ''' <summary>
        ''' This overload takes no connection or transaction. AddressOf Counters supplies the
        ''' DataSet that ExecSelect fills, which is why the rows land in the table named "Counter".
        ''' </summary>
        Public Function Rows(ByVal key As String) As DataSet
            Return ExecSelect("SELECT NumberKey, CurrentNumber FROM M_FwkSaibanList WHERE JimushoID = @JIMUSHOID AND NumberKey = @numberkey",
                              Params(key), AddressOf Counters, 0)
        End Function

        ''' <summary>The backup DAC's BACKUP DATABASE form for a file that does not exist yet.</summary>
        Public Sub Backup(ByVal path As String)
            ' Only the name goes through a parameter. The disk path is written into the statement
            ' as a literal, with each single quote doubled, so a path such as O'Hara becomes
            ' 'O''Hara'. COPY_ONLY keeps this backup outside the database's regular backup
            ' sequence.
            Dim p As New ParameterCollection
            p.Add("@name", "h13")
            ExecUpdate("BACKUP DATABASE Pap05DB TO DISK = '" & Replace(path, "'", "''") & "' WITH COPY_ONLY ,name = @name ", p, 0)
        End Sub

        ''' <summary>
        ''' The table name created here must match the name the select test reads, "Counter".
        ''' </summary>
        Private Function Counters() As DataSet
            Dim ds As New DataSet
            ds.Tables.Add("Counter")
            Return ds
        End Function
    End Class

    ''' <summary>
    ''' Passing Nothing as the connection and transaction leaves each call on its own. The test
    ''' expects the insert to persist and to be visible to the later select.
    ''' </summary>
    <Fact>
    Public Sub SelectFillsTheGivenTableWithParametersBoundWithoutCase()
        Dim dac As New CounterDac
        dac.Delete(Nothing, Nothing, "Select")
        dac.Insert(Nothing, Nothing, "Select", 7)
        Try
            Dim ds As DataSet = dac.Rows("Select")
            Assert.Equal(1, ds.Tables("Counter").Rows.Count)
            Assert.Equal(7, CInt(ds.Tables("Counter").Rows(0)("CurrentNumber")))
            ' A different key must give no rows, which shows that the @numberkey filter was really
            ' bound.
            Assert.Equal(0, dac.Rows("Other").Tables("Counter").Rows.Count)
        Finally
            dac.Delete(Nothing, Nothing, "Select")
        End Try
    End Sub

    <Fact>
    Public Sub WritesInTheCallersTransactionRollBackWithIt()
        Dim dac As New CounterDac
        dac.Delete(Nothing, Nothing, "Tran")
        Using con As SqlConnection = Connection.Create("Pap05DB")
            con.Open()
            ' Every write below goes through this connection and transaction. If any of them
            ' escaped the transaction, its row would survive the rollback.
            Dim tr As SqlTransaction = con.BeginTransaction()
            Assert.Equal(1, dac.Insert(con, tr, "Tran", 1))
            Assert.Equal(1, dac.Update(con, tr, "Tran", 5))
            Assert.Equal(5, CInt(dac.Number(con, tr, "Tran")))
            Assert.Equal(1, dac.Delete(con, tr, "Tran"))
            ' A row is written again after the delete. If the rollback did not cover it, the row
            ' with 9 would remain and the final Null check would fail.
            dac.Insert(con, tr, "Tran", 9)
            tr.Rollback()
        End Using
        Assert.Null(dac.Number(Nothing, Nothing, "Tran"))
    End Sub

    <Fact>
    Public Sub NumberingCountsUpFromTheStoredCounter()
        Dim dac As New CounterDac
        dac.Delete(Nothing, Nothing, "Saiban")
        ' The context carries the same office as the DAC's parameters, so GetNumber counts on the
        ' rows that the DAC reads and deletes.
        Dim user As New UserContextData With {.JimushoID = Office}
        user.User.UserID = "h7"
        Try
            Dim logic As New FwkSaibanLogic
            ' With no stored row, numbering starts at 1. After the counter is set to 41, the next
            ' number is 42, and 42 is also what stays stored.
            Assert.Equal(1, logic.GetNumber(user, "Saiban"))
            dac.Update(Nothing, Nothing, "Saiban", 41)
            Assert.Equal(42, logic.GetNumber(user, "Saiban"))
            Assert.Equal(42, CInt(dac.Number(Nothing, Nothing, "Saiban")))
        Finally
            dac.Delete(Nothing, Nothing, "Saiban")
        End Try
    End Sub

    ''' <summary>
    ''' Numbering on its own connection while another connection's transaction holds a written row, as
    ''' the transfer and backup logics do: both go on, and the number stays taken when that transaction
    ''' rolls back.
    ''' </summary>
    <Fact>
    Public Sub NumberingGoesOnBesideAnotherConnectionsOpenTransaction()
        ' In the first pass the outer transaction commits, so Outer holds number 1. In the second
        ' pass it rolls back: Outer is gone, yet the Inner counter stays at 2, so numbering is not
        ' undone with the other connection's transaction.
        Dim dac As New CounterDac
        dac.Delete(Nothing, Nothing, "Outer")
        dac.Delete(Nothing, Nothing, "Inner")
        Try
            Assert.Equal(1, WriteAndNumber(dac, True))
            Assert.Equal(1, CInt(dac.Number(Nothing, Nothing, "Outer")))
            dac.Delete(Nothing, Nothing, "Outer")
            Assert.Equal(2, WriteAndNumber(dac, False))
            Assert.Null(dac.Number(Nothing, Nothing, "Outer"))
            Assert.Equal(2, CInt(dac.Number(Nothing, Nothing, "Inner")))
        Finally
            dac.Delete(Nothing, Nothing, "Outer")
            dac.Delete(Nothing, Nothing, "Inner")
        End Try
    End Sub

    ''' <summary>
    ''' Outer is inserted inside tr. GetNumber then runs on its own connection while tr still holds
    ''' that uncommitted row in the same table. The number it returns is written back into Outer
    ''' before tr is committed or rolled back.
    ''' </summary>
    Private Shared Function WriteAndNumber(ByVal dac As CounterDac, ByVal commit As Boolean) As Integer
        Dim user As New UserContextData With {.JimushoID = Office}
        user.User.UserID = "h13"
        Using con As SqlConnection = Connection.Create("Pap05DB")
            con.Open()
            Dim tr As SqlTransaction = con.BeginTransaction()
            dac.Insert(con, tr, "Outer", 0)
            Dim number As Integer = New FwkSaibanLogic().GetNumber(user, "Inner")
            dac.Update(con, tr, "Outer", number)
            If commit Then tr.Commit() Else tr.Rollback()
            Return number
        End Using
    End Function

    <Fact>
    Public Sub RestoreOfABackupBringsTheRowAsItWas()
        Dim dac As New CounterDac
        ' A GUID in the file name makes sure the backup target does not exist yet. The same path
        ' is deleted in Finally.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "h13-" & Guid.NewGuid().ToString("N") & ".bak")
        dac.Delete(Nothing, Nothing, "Backup")
        dac.Insert(Nothing, Nothing, "Backup", 3)
        Try
            ' The backup captures 3, and the live row is then changed to 4. The restored database
            ' must show 3, while Pap05DB still shows 4.
            dac.Backup(path)
            dac.Update(Nothing, Nothing, "Backup", 4)
            Assert.True(dac.TempDBRestore(Connection.Create("Pap05DB"), "PAP05DB", "Pap05TempDB", path))
            ' Copies the Pap05DB connection string and switches only the catalog, so Number reads
            ' the restored copy on the same server with the same credentials.
            Dim temp As New SqlConnectionStringBuilder(Connection.Create("Pap05DB").ConnectionString) With {.InitialCatalog = "Pap05TempDB"}
            Using con As New SqlConnection(temp.ConnectionString)
                con.Open()
                Assert.Equal(3, CInt(dac.Number(con, Nothing, "Backup")))
            End Using
            Assert.Equal(4, CInt(dac.Number(Nothing, Nothing, "Backup")))
        Finally
            dac.Delete(Nothing, Nothing, "Backup")
            ' File.Delete does not throw when the file is absent, so cleanup also works if the
            ' backup failed.
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>The rollover's target: the next year where there is one, else the year itself (the rollover copies it to a new year).</summary>
    <Fact>
    Public Sub TransferTargetIsTheNextYearOrTheYearItself()
        Dim user As New UserContextData With {.JimushoID = Office}
        Dim logic As New FwkKomonsakiUtilLogic
        Using con As SqlConnection = Connection.Create("Pap05DB")
            con.Open()
            Dim tr As SqlTransaction = con.BeginTransaction()
            ' With no row whose ZennenNaibuID is 990001, the target is 990001 itself. After a row
            ' with NaibuID 990002 and ZennenNaibuID 990001 is inserted on the same transaction,
            ' the target becomes 990002. The rollback removes that row.
            Assert.Equal(990001, logic.GetTransferTargetNaibuID2(user, 990001, "Zai", con, tr))
            Using cmd As New SqlCommand("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, ZennenNaibuID) VALUES (@J, 990002, '99001', 990001)", con, tr)
                cmd.Parameters.AddWithValue("@J", Office)
                cmd.ExecuteNonQuery()
            End Using
            Assert.Equal(990002, logic.GetTransferTargetNaibuID2(user, 990001, "Zai", con, tr))
            tr.Rollback()
        End Using
    End Sub

End Class
