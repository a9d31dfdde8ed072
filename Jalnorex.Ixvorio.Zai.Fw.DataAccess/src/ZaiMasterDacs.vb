Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Zai.Fw.Data

''' <summary>Base of the Zai DACs: the rows of one client-year (JimushoID, NaibuID).</summary>
Public MustInherit Class ZaiDacBase
    Inherits DacBase

    Protected Shared Function ClientParams(ByVal jimushoID As String, ByVal naibuID As Integer) As ParameterCollection
        Dim p As New ParameterCollection
        p.Add("@JimushoID", jimushoID)
        p.Add("@NaibuID", naibuID)
        Return p
    End Function

End Class

''' <summary>The client's finance settings (M_ZaiBasicInfo).</summary>
Public Class ZaiBasicInfoDac
    Inherits ZaiDacBase

    ''' <summary>
    ''' con, trans and dataVersion are handed to ExecSelect unchanged.
    ''' </summary>
    Public Function SelectInfo(ByVal jimushoID As String, ByVal naibuID As Integer, Optional ByVal con As SqlConnection = Nothing,
                               Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal dataVersion As Integer = 0) As ZaiBasicInfoData
        ' SELECT * brings every column of M_ZaiBasicInfo, while ZaiBasicInfoData's table declares
        ' none of its own. DirectCast throws InvalidCastException if ExecSelect hands back another
        ' type.
        Return DirectCast(ExecSelect(con, trans, "SELECT * FROM M_ZaiBasicInfo WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID",
                                     ClientParams(jimushoID, naibuID), Function() New ZaiBasicInfoData(), dataVersion), ZaiBasicInfoData)
    End Function

End Class

''' <summary>The client's tax classes (M_ZaiKazeiKbn).</summary>
Public Class ZaiKazeiKbnDac
    Inherits ZaiDacBase

    Public Function SelectInfo(ByVal jimushoID As String, ByVal naibuID As Integer, Optional ByVal con As SqlConnection = Nothing,
                               Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal dataVersion As Integer = 0) As ZaiKazeiKbnData
        ' Rows come ordered by KazeiKbn; the receiving table is untyped, so these two column names
        ' are what callers read by.
        Return DirectCast(ExecSelect(con, trans, "SELECT KazeiKbn, ShiwakeKazeiName FROM M_ZaiKazeiKbn WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID ORDER BY KazeiKbn",
                                     ClientParams(jimushoID, naibuID), Function() New ZaiKazeiKbnData(), dataVersion), ZaiKazeiKbnData)
    End Function

End Class

''' <summary>Which tax classes the client uses in journals (M_ZaiKazeiKbnSettei).</summary>
Public Class ZaiKazeiKbnSetteiDac
    Inherits ZaiDacBase

    Public Function SelectInfo(ByVal jimushoID As String, ByVal naibuID As Integer, Optional ByVal con As SqlConnection = Nothing,
                               Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal dataVersion As Integer = 0) As ZaiKazeiKbnSetteiData
        ' Same shape as the tax classes: two columns, the client filter, KazeiKbn order.
        Return DirectCast(ExecSelect(con, trans, "SELECT KazeiKbn, ShiyoKbn FROM M_ZaiKazeiKbnSettei WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID ORDER BY KazeiKbn",
                                     ClientParams(jimushoID, naibuID), Function() New ZaiKazeiKbnSetteiData(), dataVersion), ZaiKazeiKbnSetteiData)
    End Function

End Class

''' <summary>The tax rates (M_ZaiZeiritsu, one list for all clients).</summary>
Public Class ZaiZeiritsuDac
    Inherits ZaiDacBase

    Public Function SelectInfo(ByVal jimushoID As String, ByVal naibuID As Integer, Optional ByVal con As SqlConnection = Nothing,
                               Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal dataVersion As Integer = 0) As ZaiZeiritsuData
        ' jimushoID and naibuID are not used: the query has no WHERE and passes Nothing for the
        ' parameters, so every row of M_ZaiZeiritsu comes back in ZeiritsuKbn order.
        Return DirectCast(ExecSelect(con, trans, "SELECT ZeiritsuKbn, ZeiritsuName FROM M_ZaiZeiritsu ORDER BY ZeiritsuKbn",
                                     Nothing, Function() New ZaiZeiritsuData(), dataVersion), ZaiZeiritsuData)
    End Function

End Class

''' <summary>The client's accounts (M_ZaiKanjoKamoku).</summary>
Public Class ZaiKanjoKamokuDac
    Inherits ZaiDacBase

    ''' <summary>
    ''' The filter and the ORDER BY are kept in separate constants so that extra conditions can be
    ''' placed between them, as SelectInfoByYosoShikibetsuID does.
    ''' </summary>
    Private Const SelectSql As String = "SELECT * FROM M_ZaiKanjoKamoku WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"
    Private Const OrderSql As String = " ORDER BY SortNumber, KamokuNaibuID"

    Public Function SelectInfo(ByVal jimushoID As String, ByVal naibuID As Integer, Optional ByVal con As SqlConnection = Nothing,
                               Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal dataVersion As Integer = 0) As ZaiKanjoKamokuData
        Return DirectCast(ExecSelect(con, trans, SelectSql & OrderSql, ClientParams(jimushoID, naibuID),
                                     Function() New ZaiKanjoKamokuData(), dataVersion), ZaiKanjoKamokuData)
    End Function

    ''' <summary>The accounts that play the role yosoShikibetsuID (e.g. "ShokuchiKanjo") in the client's chart.</summary>
    Public Function SelectInfoByYosoShikibetsuID(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal yosoShikibetsuID As String,
                                                 Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing,
                                                 Optional ByVal dataVersion As Integer = 0) As ZaiKanjoKamokuData
        Dim p As ParameterCollection = ClientParams(jimushoID, naibuID)
        p.Add("@YosoShikibetsuID", yosoShikibetsuID)
        ' The concatenation gives "...AND NaibuID = @NaibuID AND YosoShikibetsuID =
        ' @YosoShikibetsuID ORDER BY SortNumber, KamokuNaibuID"; the added condition has to come
        ' before OrderSql for the SQL to be valid.
        Return DirectCast(ExecSelect(con, trans, SelectSql & " AND YosoShikibetsuID = @YosoShikibetsuID" & OrderSql, p,
                                     Function() New ZaiKanjoKamokuData(), dataVersion), ZaiKanjoKamokuData)
    End Function

End Class

''' <summary>The client's sub-accounts (M_ZaiHojoKamoku).</summary>
Public Class ZaiHojoKamokuDac
    Inherits ZaiDacBase

    Public Function SelectInfo(ByVal jimushoID As String, ByVal naibuID As Integer, Optional ByVal con As SqlConnection = Nothing,
                               Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal dataVersion As Integer = 0) As ZaiHojoKamokuData
        ' The column list comes from M_ZaiHojoKamokuDataTable.ColumnList, so the SELECT names
        ' exactly the columns that table declares; rows come ordered by account, then sub-account.
        Return DirectCast(ExecSelect(con, trans, "SELECT " & ZaiHojoKamokuData.M_ZaiHojoKamokuDataTable.ColumnList &
                                     " FROM M_ZaiHojoKamoku WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID ORDER BY KamokuNaibuID, HojoNaibuID",
                                     ClientParams(jimushoID, naibuID), Function() New ZaiHojoKamokuData(), dataVersion), ZaiHojoKamokuData)
    End Function

End Class

''' <summary>The client's departments (M_CmmZaiKomonsakiBumonInfo), in the framework's typed data set.</summary>
Public Class CmmZaiKomonsakiBumonInfoDac
    Inherits ZaiDacBase

    Public Function SelectInfo(ByVal jimushoID As String, ByVal naibuID As Integer, Optional ByVal con As SqlConnection = Nothing,
                               Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal dataVersion As Integer = 0) As CmmZaiKomonsakiBumonInfoData
        ' The columns are listed here rather than taken from the framework data set; rows come
        ' ordered by SortNumber, with BumonCode breaking ties.
        Return DirectCast(ExecSelect(con, trans, "SELECT JimushoID, NaibuID, BumonNaibuID, SortNumber, BumonCode, BumonName, Furigana, " &
                                     "ParentBumonNaibuID, BumonLevel, KyotsuhiBumon, HaifuGakuKbn, JigyoKbn FROM M_CmmZaiKomonsakiBumonInfo " &
                                     "WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID ORDER BY SortNumber, BumonCode",
                                     ClientParams(jimushoID, naibuID), Function() New CmmZaiKomonsakiBumonInfoData(), dataVersion), CmmZaiKomonsakiBumonInfoData)
    End Function

End Class

''' <summary>The client's journal vouchers (M_ZaiShiwakeDenpyo).</summary>
Public Class ZaiShiwakeDenpyoDac
    Inherits ZaiDacBase

    ''' <summary>How many vouchers that are not deleted are dated from fromDate to toDate (both days included).</summary>
    Public Function SelectCountByDenpyoDate(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal fromDate As Date, ByVal toDate As Date,
                                            Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Integer
        Dim p As ParameterCollection = ClientParams(jimushoID, naibuID)
        ' Both bounds drop the time of day; the upper bound is the day after toDate, compared with
        ' <, so every time on toDate itself counts. Example: toDate at 15:30 on day D gives
        ' @NextDate = D+1 at 00:00, which takes in a voucher stamped D 23:59.
        p.Add("@FromDate", fromDate.Date)
        ' AddDays throws ArgumentOutOfRangeException when toDate falls on the last day Date can
        ' hold.
        p.Add("@NextDate", toDate.Date.AddDays(1))
        ' ISNULL(DeleteKbn, 0) = 0 counts vouchers whose DeleteKbn is NULL as not deleted. A
        ' fromDate later than toDate matches no row, giving 0.
        Dim count As Object = ExecScalar(con, trans, "SELECT COUNT(*) FROM M_ZaiShiwakeDenpyo WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID " &
                                         "AND DenpyoDate >= @FromDate AND DenpyoDate < @NextDate AND ISNULL(DeleteKbn, 0) = 0", p, 0)
        ' COUNT(*) yields an integer, which CInt turns into the result.
        Return CInt(count)
    End Function

End Class
