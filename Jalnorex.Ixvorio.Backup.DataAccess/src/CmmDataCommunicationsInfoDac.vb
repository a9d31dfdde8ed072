' Loads the M_CmmDataCommunicationsInfo rows that match the caller's JimushoID and returns them in
' a CmmDataCommunicationsInfoData. It passes the query and its one parameter to the inherited
' ExecSelect, along with CmmDataComInfoDacDS, which builds the empty DataSet the results are given
' in.
Imports Jalnorex.Ixvorio.Framework.DataAccess

<Framework.Library.Attribute.ClassVersion("1.0.0")> Public Class CmmDataCommunicationsInfoDac
    Inherits DacBase

#Region " Finctions and Sub Routines "

    ''' This method retrieves Data Communication information from M_CmmDataCommunicationsInfo table.
    Public Function GetCmmDataComInfo(ByVal ArgObjUserContext As Framework.Data.UserContextData) As Data.CmmDataCommunicationsInfoData
        Dim objData As New Data.CmmDataCommunicationsInfoData
        Dim intOption As Integer = 0
        Dim dsParams As New DacBase.ParameterCollection

        Dim strSQL As String = "Select * From M_CmmDataCommunicationsInfo Where JimushoID = @JimushoID"
        dsParams.Add("@jimushoid", ArgObjUserContext.JimushoID)

        Try
            ' ExecSelect gets the helper as a delegate rather than a ready DataSet, with option
            ' value 0, and its returned DataSet becomes CmmDataComInfoDs.
            objData.CmmDataComInfoDs = ExecSelect(strSQL, dsParams, AddressOf CmmDataComInfoDacDS, intOption)
            Return objData

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        End Try
    End Function

#End Region

#Region " Class Helper Functions "

    ''' This methods defines empty dataset for CmmDataComInfo
    Private Function CmmDataComInfoDacDS() As DataSet
        Dim ds As New DataSet
        ' The one table is named CmmDataComInfo, not after the database table
        ' M_CmmDataCommunicationsInfo.
        ds.Tables.Add("CmmDataComInfo")
        Return ds
    End Function

#End Region

End Class
