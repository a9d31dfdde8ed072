Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>SelectInfo of CmmKomonsakiInfoDac, as CmmZaimuCheckLogic calls it (the rest is in CmmKomonsakiInfoDac.vb).</summary>
Partial Public Class CmmKomonsakiInfoDac

    Private Const SQL_SELECT_INFO As String = _
        "SELECT * FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"

    ''' <summary>The client's row of M_CmmKomonsakiInfo; runs on con/trans when con is given.</summary>
    Public Function SelectInfo(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As CmmKomonsakiInfoData
        Dim data As New CmmKomonsakiInfoData
        Dim params As New DacBase.ParameterCollection()
        params.Add("@JimushoID", jimushoID)
        params.Add("@NaibuID", naibuID)
        If con Is Nothing Then
            data.CmmKomonsakiInfoDataDs = ExecSelect(SQL_SELECT_INFO, params, AddressOf KomonsakiInfoConverter, dataVersion)
        Else
            data.CmmKomonsakiInfoDataDs = ExecSelect(con, trans, SQL_SELECT_INFO, params, AddressOf KomonsakiInfoConverter, dataVersion)
        End If
        Return data
    End Function

End Class
