' Updates the processing-status flag ShorijokyoKbn of one M_CmmKomonsakiShoriKbn row, identified
' by the caller's office, the caller's customer NaibuID and a given subsystem ID, and returns the
' number of rows changed.
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

'------------------------------------------------------------------------
' Project           : Common.DataAccess
' Name              : KanryoKbnUpdateDac
' Function          : ファイル処理完了区分 更新用データアクセスクラス
'------------------------------------------------------------------------
<ClassVersion("1.0.1")> _
Public Class KanryoKbnUpdateDac
    Inherits DacBase
#Region "顧問先処理区分の更新"

    Public Function SetKomonsakiShoriKbn(ByVal UserConText As UserContextData, ByVal ShorikyokyoKbn As Boolean, ByVal SybsystemID As String) As Integer


        Dim sparam As New ParameterCollection
        Dim sSql As New System.Text.StringBuilder
        sSql.Append("UPDATE M_CmmKomonsakiShoriKbn set")
        sSql.Append("       ShorijokyoKbn = @ShorijokyoKbn ")
        sSql.Append("       WHERE ")
        sSql.Append("       JimushoID = @JimushoID ")
        sSql.Append("       and ")
        sSql.Append("       NaibuID = @NaibuID ")
        sSql.Append("       and ")
        sSql.Append("       SubSystemID = @SubSystemID ")

        Dim Count As Integer
        Dim sSqlUpdate As String = sSql.ToString

        ' The four parameters are created by name first and filled below; the select and the
        ' update share this collection, and the select refers only to the three key parameters.
        sparam.Add("@ShorijokyoKbn")
        sparam.Add("@JimushoID")
        sparam.Add("@NaibuID")
        sparam.Add("@SubSystemID")

        sparam("@JimushoID").Value = UserConText.JimushoID
        sparam("@NaibuID").Value = UserConText.Komonsaki.NaibuID
        sparam("@SubSystemID").Value = SybsystemID
        ' The Boolean argument is stored directly as ShorijokyoKbn.
        sparam("@ShorijokyoKbn").Value = ShorikyokyoKbn

        Dim sSqlSelect As String = "select * from M_CmmKomonsakiShoriKbn where "
        sSqlSelect += " JimushoID = @JimushoID "
        sSqlSelect += " and NaibuID = @NaibuID "
        sSqlSelect += " and SubSystemID = @SubSystemID "
        ' The select runs on the same key before the update, and its DataSet, built by
        ' GetMyDataSet with one table named ShoriKbn, is not kept.
        ExecSelect(sSqlSelect, sparam, New GetDataSet(AddressOf GetMyDataSet), 0)

        ' Count is 0 when no row matches the key, and the caller receives that value without any
        ' error raised here.
        Count = ExecUpdate(sSqlUpdate, sparam, 0)
        Return Count

    End Function

    Private Function GetMyDataSet() As DataSet

        Dim ds As New DataSet
        ds.Tables.Add("ShoriKbn")
        Return ds

    End Function

#End Region

End Class
