Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Xunit

''' <summary>The per-client jobs' lookup of a client year, through Backup's gateway.</summary>
Public Class ClientLookupTests

    ''' <summary>A client year whose dates were written as text (Db.Reset's '2024-04-01') is found by its year, which the lookup passes as a Date.</summary>
    <Fact>
    Public Sub YearWrittenAsTextIsFoundByItsDate()
        Db.Reset(1441)
        Dim ds As DataSet = New CmmDataListProgressLogicGW().GetCmmKomonsakiInfoDBLogic(Db.Ctx(), {"K1441"}, {"2024/04/01"})
        Assert.Equal(1, ds.Tables(0).Rows.Count)
    End Sub

End Class
