Namespace DataAccess

    ''' <summary>
    ''' Licence and setting columns as the database holds them: option licences
    ''' (M_CmmOptionLicenceInfo), finance options (M_ZaiSystemInfo) and office folders
    ''' (M_CmmJimushoInfo). Column names given by the caller must be plain identifiers.
    ''' </summary>
    Public Class OfficeSettingDac
        Inherits DacBase

        ''' <summary>The end date of the option licence; Nothing when the office has none.</summary>
        Public Function GetOptionLicenceToKigen(ByVal jimushoID As String, ByVal subSystemID As String, ByVal optionLicenceID As String) As Object
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@SubSystemID", subSystemID)
            p.Add("@OptionLicenceID", optionLicenceID)
            Dim ds As DataSet = ExecSelect("SELECT ToKigen FROM M_CmmOptionLicenceInfo WHERE JimushoID = @JimushoID AND SubSystemID = @SubSystemID " &
                                           "AND OptionLicenceID = @OptionLicenceID", p, CType(Nothing, GetDataSet), 0)
            Return If(ds.Tables(0).Rows.Count = 0, Nothing, ds.Tables(0).Rows(0)(0))
        End Function

        ''' <summary>The value of a column of the office's row in a table keyed by JimushoID; Nothing without a row.</summary>
        Public Function GetOfficeColumn(ByVal table As String, ByVal column As String, ByVal jimushoID As String) As Object
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            Dim ds As DataSet = ExecSelect("SELECT [" & column & "] FROM " & table & " WHERE JimushoID = @JimushoID", p, CType(Nothing, GetDataSet), 0)
            Return If(ds.Tables(0).Rows.Count = 0, Nothing, ds.Tables(0).Rows(0)(0))
        End Function

    End Class

End Namespace
