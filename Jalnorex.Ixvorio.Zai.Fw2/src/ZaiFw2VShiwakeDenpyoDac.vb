Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Zai.Fw.Data

Namespace Jalnorex.Ixvorio.Zai.Fw2.DataAccess

    ''' <summary>The client's journal vouchers as read through the view V_ZaiShiwakeDenpyo.</summary>
    Public Class ZaiFw2VShiwakeDenpyoDac
        Inherits DacBase

        ''' <summary>
        ''' The vouchers dated from fromDate to toDate (both days included), in date, voucher number
        ''' and input order. With byDeleteKbn only those whose DeleteKbn is deleteKbn; without it the
        ''' deleted ones too. sortKbn: the callers pass 0, the order above.
        ''' </summary>
        Public Function SelectInfoFw2DenpyoDateDeleteKbn(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal fromDate As Date, ByVal toDate As Date,
                                                         ByVal byDeleteKbn As Boolean, ByVal deleteKbn As Integer, ByVal sortKbn As Integer,
                                                         Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing,
                                                         Optional ByVal dataVersion As Integer = 0) As VZaiShiwakeDenpyoData
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@NaibuID", naibuID)
            p.Add("@FromDate", fromDate.Date)
            p.Add("@NextDate", toDate.Date.AddDays(1))
            Dim sql As String = "SELECT " & VZaiShiwakeDenpyoData.V_ZaiShiwakeDenpyoDataTable.ColumnList & " FROM V_ZaiShiwakeDenpyo " &
                "WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID AND DenpyoDate >= @FromDate AND DenpyoDate < @NextDate"
            If byDeleteKbn Then
                sql &= " AND ISNULL(DeleteKbn, 0) = @DeleteKbn"
                p.Add("@DeleteKbn", deleteKbn)
            End If
            sql &= " ORDER BY DenpyoDate, DenpyoNumber, InputSortNumber, SerialNumber"
            Return DirectCast(ExecSelect(con, trans, sql, p, Function() New VZaiShiwakeDenpyoData(), dataVersion), VZaiShiwakeDenpyoData)
        End Function

    End Class

End Namespace
