' Reads and writes the completion-display setting KanryoHyojiKbn of one office in
' M_CmmJimushoInfo, keyed by JimushoID.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Common.Data

Public Class KanryoHyojiDac
    Inherits DacBase

    Public Function GetKanryoKbn(ByVal JimushoID As String) As DataSet
        Dim sparam As New ParameterCollection

        Dim sSql As New System.Text.StringBuilder
        sSql.Append("SELECT ")
        sSql.Append("KanryoHyojiKbn ")
        sSql.Append("FROM ")
        sSql.Append("M_CmmJimushoInfo ")
        sSql.Append("WHERE ")
        sSql.Append("JimushoID = @JimushoID ")


        Dim sSqlSelect As String = sSql.ToString
        sparam.Add("@JimushoID", JimushoID)
        ' GetMyDataSet supplies the DataSet, so callers find KanryoHyojiKbn in its single table
        ' named User.
        Return ExecSelect(sSqlSelect, sparam, AddressOf GetMyDataSet, 0)

    End Function

    Private Function GetMyDataSet() As DataSet

        Dim ds As New DataSet
        ds.Tables.Add("User")
        Return ds

    End Function

    Public Function SetKanryoKbn(ByVal user As UserContextData, ByVal KanryoKbn As KanryoHyojiData) As KanryoHyojiResultData
        Dim sparam As New ParameterCollection
        Dim sSql As New System.Text.StringBuilder
        sSql.Append("update ")
        sSql.Append("M_CmmJimushoInfo ")
        sSql.Append("set ")
        ' JimushoID is set to the same value it is filtered by, so the key stays unchanged while
        ' the acting user and the current server time are stamped.
        sSql.Append("JimushoID = @JimushoID, ")
        sSql.Append("KanryoHyojiKbn = @KanryoHyojiKbn, ")
        sSql.Append("LastUpdateUserID = @userID, ")
        sSql.Append("LastUpdateTime = getdate() ")
        sSql.Append("where ")
        sSql.Append("JimushoID = @JimushoID")
        Dim sSqlUpdate As String = sSql.ToString

        sparam.Add("@JimushoID", user.JimushoID)
        sparam.Add("@KanryoHyojiKbn", KanryoKbn.KanryoKbn)
        sparam.Add("@UserID", user.User.UserID)
        ' The affected row count is not checked, so an unknown JimushoID updates nothing without
        ' an error.
        ExecUpdate(sSqlUpdate, sparam, 0)

        Dim Dtr As KanryoHyojiResultData

        Return Dtr

    End Function

End Class
