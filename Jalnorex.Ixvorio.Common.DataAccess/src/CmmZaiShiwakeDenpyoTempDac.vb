' Runs three lookups in the Pap05DB database for one office and internal ID: whether any temporary
' voucher row exists, the basic settings row, and a count of zero-amount, undeleted vouchers
' within the client's fiscal year. The first two create a command on a connection made here and
' pass its text to ExecSelect, with ShiwakeDenpyoTempinfo as the factory of the set to fill. They
' wrap SqlException in Pap05DBException and dispose the command and the connection in Finally. The
' count method uses ExecScalar instead, and runs on the caller's connection and transaction when
' given.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

<ClassVersion("10.2.0")> _
Public Class CmmZaiShiwakeDenpyoTempDac
    Inherits Framework.DataAccess.DacBase

    ''' <summary>
    ''' Returns True when at least one T_ZaiShiwakeDenpyoTemp row matches the user's office and
    ''' naibuID, and False when none does.
    ''' </summary>
    Public Function CheckExistData(ByVal user As UserContextData, ByVal naibuID As Integer) As Boolean

        Dim cmm As SqlCommand = Nothing
        Dim con As SqlConnection = Nothing

        Dim adp As SqlDataAdapter = Nothing

        Dim ds As New DataSet()
        'パラメータコレクション
        Dim pCol As New DacBase.ParameterCollection()

        Try
            'コネクション、コマンドの生成  
            'ｺﾈｸｼｮﾝ
            con = Framework.DataAccess.Connection.Create("Pap05DB")

            'コマンドタイプ
            cmm = con.CreateCommand
            cmm.CommandType = CommandType.Text
            ' The timeout comes from the Pap05DB entry of the server configuration, not from the
            ' default of the command.
            cmm.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            'コマンドテキスト
            cmm.CommandText = "Select DenpyoKanriNumber From T_ZaiShiwakeDenpyoTemp Where JimushoID = @JimushoID" & _
                " AND NaibuID = @NaibuID"
            'パラメータ設定
            pCol.Add("@jimushoID", user.JimushoID)
            pCol.Add("@naibuID", naibuID)

            ' The query text and the parameters go to the base class, and the set it fills comes
            ' from ShiwakeDenpyoTempinfo.
            ds = ExecSelect(cmm.CommandText, pCol, AddressOf ShiwakeDenpyoTempinfo, 0)

        Catch ex As SqlException
            ' Only SqlException is wrapped; any other exception leaves the method unchanged.
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)

        Finally
            'リソース解放
            If Not (adp Is Nothing) Then
                adp.Dispose()
            End If
            If Not (cmm Is Nothing) Then
                cmm.Dispose()
            End If
            If Not (con Is Nothing) Then
                con.Dispose()
            End If
        End Try

        ' The check runs after Finally, on the first table of the returned set, and any row count
        ' above zero means data exists.
        If ds.Tables(0).Rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the whole set, so the caller reads ProjectKanriShiyoKbn, JikkouKbn, KeisanKikankbn
    ''' and ProjectCalcKbn from its first table; an empty table means there is no settings row for
    ''' the pair.
    ''' </summary>
    Public Function GetZaiBasicInfo(ByVal user As UserContextData, ByVal naibuID As Integer) As DataSet

        Dim cmm As SqlCommand = Nothing
        Dim con As SqlConnection = Nothing

        Dim adp As SqlDataAdapter = Nothing

        Dim ds As New DataSet()
        'パラメータコレクション
        Dim pCol As New DacBase.ParameterCollection()

        Try
            'コネクション、コマンドの生成  
            'ｺﾈｸｼｮﾝ
            con = Framework.DataAccess.Connection.Create("Pap05DB")

            'コマンドタイプ
            cmm = con.CreateCommand
            cmm.CommandType = CommandType.Text
            cmm.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            'コマンドテキスト
            cmm.CommandText = "Select ProjectKanriShiyoKbn, JikkouKbn, KeisanKikankbn,ProjectCalcKbn From M_ZaiBasicInfo Where JimushoID = @JimushoID" & _
                " AND NaibuID = @NaibuID"
            'パラメータ設定
            pCol.Add("@jimushoID", user.JimushoID)
            pCol.Add("@naibuID", naibuID)

            ' The same factory as in CheckExistData supplies the set, whose only prepared table is
            ' named T_ZaiShiwakeDenpyoTemp.
            ds = ExecSelect(cmm.CommandText, pCol, AddressOf ShiwakeDenpyoTempinfo, 0)

        Catch ex As SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)

        Finally
            'リソース解放
            If Not (adp Is Nothing) Then
                adp.Dispose()
            End If
            If Not (cmm Is Nothing) Then
                cmm.Dispose()
            End If
            If Not (con Is Nothing) Then
                con.Dispose()
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Supplies an untyped set with one empty table named T_ZaiShiwakeDenpyoTemp for ExecSelect to
    ''' fill; both lookups above depend on it.
    ''' </summary>
    Private Function ShiwakeDenpyoTempinfo() As DataSet
        Dim ds As New DataSet()
        ds.Tables.Add("T_ZaiShiwakeDenpyoTemp")
        Return ds
    End Function

    ''' <summary>
    ''' Counts M_ZaiShiwakeDenpyo vouchers with Kingaku 0 and DeleteKbn 0 inside the fiscal year
    ''' held in the user context. BETWEEN includes both end dates, so a voucher on each boundary day
    ''' plus one inside gives 3, and a deleted one is not counted.
    ''' </summary>
    Public Function GetShiwakeDenpyoZeroYenKingakuCount(ByVal userContext As UserContextData _
                , Optional ByVal con As SqlConnection = Nothing _
                , Optional ByVal trans As SqlTransaction = Nothing _
                , Optional ByVal dataVersion As Integer = 0 _
            ) As Integer

        Dim pCol As New Framework.DataAccess.DacBase.ParameterCollection
        pCol.Add("@JimushoID", userContext.JimushoID)
        pCol.Add("@NaibuID", userContext.Komonsaki.NaibuID)
        pCol.Add("@FromDate", userContext.Komonsaki.FromJigyoNendo)
        pCol.Add("@ToDate", userContext.Komonsaki.ToJigyoNendo)

        ' Both branches send the same SQL and differ only in where the connection comes from; CInt
        ' turns the COUNT(*) scalar into the Integer result.
        If (con Is Nothing) Then
            Return CInt(ExecScalar( _
                "SELECT COUNT(*) " & _
                "  FROM M_ZaiShiwakeDenpyo " & _
                " WHERE JimushoID = @JimushoID " & _
                "   AND NaibuID = @NaibuID " & _
                "   AND Kingaku = 0 " & _
                "   AND DeleteKbn = 0 " & _
                "   AND DenpyoDate BETWEEN @FromDate AND @ToDate " _
                , pCol _
                , dataVersion _
            ))

        Else
            Return CInt(ExecScalar( _
                con _
                , trans _
                , "SELECT COUNT(*) " & _
                "  FROM M_ZaiShiwakeDenpyo " & _
                " WHERE JimushoID = @JimushoID " & _
                "   AND NaibuID = @NaibuID " & _
                "   AND Kingaku = 0 " & _
                "   AND DeleteKbn = 0 " & _
                "   AND DenpyoDate BETWEEN @FromDate AND @ToDate " _
                , pCol _
                , dataVersion _
            ))

        End If

    End Function

End Class
