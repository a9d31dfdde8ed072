' Reads and writes M_CmmKomonsakiEigyoSeiseki rows keyed by office ID, internal ID and period
' number Kisu, each holding a period start and end date. Every method runs on the connection and
' transaction the caller passes in. Kisu arrives as a string and is converted with CInt before
' binding, so a non-numeric value raises a conversion error before any SQL runs. HasKisu and
' UpdateKisuJigyoNendo match on the same three key columns, so a False result means the update
' would change no row.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.DataAccess

''' <summary>
''' M_CmmKomonsakiEigyoSeiseki – 処理年度更新のテーブル アクセッサー クラスです。
''' </summary>
Public Class CmmKomonsakiEigyoSeisekiDac
    Inherits DacBase

    Public Function HasKisu(ByVal Con As SqlConnection, ByVal Trans As SqlTransaction, ByVal JimushoID As String, ByVal NaibuID As Integer, ByVal Kisu As String) As Boolean
        Dim param As ParameterCollection = New ParameterCollection
        Dim strSQL As String = "Select count(*) " & _
                               "From M_CmmKomonsakiEigyoSeiseki " & _
                               "Where JimushoID = @JimushoID " & _
                               "And NaibuID = @NaibuID " & _
                               "And Kisu = @Kisu "

        param.Add("@JimushoID", JimushoID)
        param.add("@NaibuID", NaibuID)
        param.Add("@Kisu", CInt(Kisu))

        ' The count is read as a scalar. Any value above zero, including a count from duplicate
        ' rows, yields True.
        Dim RecCnt As Integer = CInt(ExecScalar(Con, Trans, strSQL, param, 0))

        If RecCnt = 0 Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Matches both period dates exactly as well as the key, so a row whose dates differ from those
    ''' given is not returned. Rows are placed in a table named M_CmmKomonsakiEigyoSeiseki.
    ''' </summary>
    Public Function GetEigyoSeisekiInfo(ByVal Con As SqlConnection, ByVal Trans As SqlTransaction, ByVal JimushoID As String, ByVal NaibuID As Integer, ByVal Kisu As String, ByVal KishuHiduke As Date, ByVal KimatsuHiduke As Date) As DataSet
        Dim param As ParameterCollection = New ParameterCollection
        Dim strSQL As String = "Select * " & _
                               "From M_CmmKomonsakiEigyoSeiseki " & _
                               "Where JimushoID = @JimushoID " & _
                               "And NaibuID = @NaibuID " & _
                               "And Kisu = @Kisu " & _
                               "And KishuHiduke = @KishuHiduke " & _
                               "And KimatsuHiduke = @KimatsuHiduke "

        param.Add("@JimushoID", JimushoID)
        param.Add("@NaibuID", NaibuID)
        param.Add("@Kisu", CInt(Kisu))
        param.Add("@KishuHiduke", KishuHiduke)
        param.Add("@KimatsuHiduke", KimatsuHiduke)

        Return ExecSelect(Con, Trans, strSQL, param, AddressOf GetEigyoSeisekiDataSet, 0)
    End Function

    Public Sub UpdateKisuJigyoNendo(ByVal Con As SqlConnection, ByVal Trans As SqlTransaction, ByVal JimushoID As String, ByVal NaibuID As Integer, ByVal Kisu As String, ByVal KishuHiduke As Date, ByVal KimatsuHiduke As Date)
        Dim param As ParameterCollection = New ParameterCollection
        Dim strSQL As String = "Update M_CmmKomonsakiEigyoSeiseki " & _
                               "Set KishuHiduke = @KishuHiduke, KimatsuHiduke = @KimatsuHiduke " & _
                               "Where JimushoID = @JimushoID " & _
                               "And NaibuID = @NaibuID " & _
                               "And Kisu = @Kisu"

        param.Add("@JimushoID", JimushoID)
        param.Add("@NaibuID", NaibuID)
        param.Add("@Kisu", CInt(Kisu))
        param.Add("@KishuHiduke", KishuHiduke)
        param.Add("@KimatsuHiduke", KimatsuHiduke)

        ' The affected-row count is discarded, so an update that matches no key completes without
        ' notice.
        ExecUpdate(Con, Trans, strSQL, param, 0)
    End Sub


    Public Sub InsertEigyoSeiseki(ByVal Con As SqlConnection, ByVal Trans As SqlTransaction, ByVal JimushoID As String, ByVal NaibuID As Integer, ByVal Kisu As String, ByVal KishuHiduke As Date, ByVal KimatsuHiduke As Date)
        Dim param As ParameterCollection = New ParameterCollection
        Dim strSQL As String = "INSERT INTO M_CmmKomonsakiEigyoSeiseki " & _
                               "( JimushoID, NaibuID, Kisu, KishuHiduke, KimatsuHiduke ) " & _
                               "VALUES (@JimushoID, @NaibuID, @Kisu, @KishuHiduke, @KimatsuHiduke)"

        param.Add("@JimushoID", JimushoID)
        param.Add("@NaibuID", NaibuID)
        param.Add("@Kisu", CInt(Kisu))
        param.Add("@KishuHiduke", KishuHiduke)
        param.Add("@KimatsuHiduke", KimatsuHiduke)

        ' Exactly one new row is required. Any other count raises Pap05DBException wrapping an
        ' empty Exception.
        If ExecInsert(Con, Trans, strSQL, param, 0) <> 1 Then
            Throw New Pap05DBException("M_CmmKomonsakiEigyoSeisekiテーブルに処理年度更新レコードが正常に追加されませんでした。", New Exception)
        End If
    End Sub

    Private Function GetEigyoSeisekiDataSet() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("M_CmmKomonsakiEigyoSeiseki")
        Return ds
    End Function

End Class
