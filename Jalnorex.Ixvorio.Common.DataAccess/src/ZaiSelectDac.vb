' Reads, inserts and updates the single M_CmmZaimuInyoKomonsaki row whose Renban is 1 for the
' JimushoID of the user context and the NaibuID of its Komonsaki. Each public method builds its
' SQL text with named parameters and hands it to a DacBase execute method, passing 0 as the data
' version. The read passes GetZaiSelectDataSet as the delegate that builds its result DataSet.
' Neither write checks whether the row already exists, so the caller decides between insert and
' update.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>
''' 財務会計　最初に選択データ Data Access クラスです。
''' </summary>
Public Class ZaiSelectDac
    Inherits DacBase

#Region " 財務会計　最初に選択データの取得 "

    ''' <summary>
    ''' 財務会計　最初に選択データを取得します。
    ''' </summary>
    Public Function GetZaiSelectData(ByVal UserContext As UserContextData) As DataSet

        ' パラメータコレクション取得
        Dim params As New DacBase.ParameterCollection

        ' 変数宣言
        Dim strsql As String

        ' 初期化
        strsql = "select PapwinID, PapwinUnit, KomonsakiName "
        strsql &= "from M_CmmZaimuInyoKomonsaki "
        strsql &= "where JimushoID = @JimushoID "
        strsql &= "and NaibuID = @NaibuID "
        ' Renban is fixed at 1 here, matching the literal 1 that InsZaiSelectData writes and the
        ' filter in UpdZaiSelectData, so all three methods address the same row.
        strsql &= "and Renban = 1"

        params.Add("@JimushoID", UserContext.JimushoID)
        params.Add("@NaibuID", UserContext.Komonsaki.NaibuID)

        Return ExecSelect(strsql, params, AddressOf GetZaiSelectDataSet, 0)

    End Function

#End Region

#Region " 財務会計　最初に選択データの追加 "

    ''' <summary>
    ''' 予備　「1」をハードコィング
    ''' </summary>
    Public Sub InsZaiSelectData(ByVal UserContext As UserContextData, ByVal PapwinID As Int32, ByVal PapwinUnit As String, ByVal KomonsakiName As String)

        Dim params As New DacBase.ParameterCollection
        Dim strsql As String

        strsql = "insert into M_CmmZaimuInyoKomonsaki ( "
        strsql &= "JimushoID, NaibuID, Renban, PapwinID, PapwinUnit, KomonsakiName, "
        strsql &= "RowVersion, LastUpdateUserID, LastUpdateTime ) values ( "
        strsql &= "@JimushoID, @NaibuID, 1, @PapwinID, @PapwinUnit, @KomonsakiName, "
        ' RowVersion starts as null, and LastUpdateTime comes from the database server's
        ' getdate(), not the client clock.
        strsql &= "null, @UserID, getdate() )"

        params.Add("@JimushoID", UserContext.JimushoID)
        params.Add("@NaibuID", UserContext.Komonsaki.NaibuID)

        params.Add("@PapwinID", PapwinID)
        params.Add("@PapwinUnit", PapwinUnit)
        ' KomonsakiName is bound as the result of Strings.MidB2(KomonsakiName, 1, 30) rather than
        ' as given; UpdZaiSelectData makes the same call, so both writes shape the stored name the
        ' same way.
        params.Add("@KomonsakiName", Strings.MidB2(KomonsakiName, 1, 30).Value)

        params.Add("@UserID", UserContext.User.UserID)

        ExecInsert(strsql, params, 0)

    End Sub

#End Region

#Region " 財務会計　最初に選択データの更新 "

    Public Sub UpdZaiSelectData(ByVal UserContext As UserContextData, ByVal PapwinID As Int32, ByVal PapwinUnit As String, ByVal KomonsakiName As String)

        Dim params As New DacBase.ParameterCollection
        Dim strsql As String

        strsql = "update M_CmmZaimuInyoKomonsaki set "
        strsql &= "PapwinID = @PapwinID, PapwinUnit = @PapwinUnit, KomonsakiName = @KomonsakiName, "
        ' RowVersion is not in the SET list, so an update leaves whatever value the insert stored
        ' there.
        strsql &= "LastUpdateUserID = @UserID, LastUpdateTime = getdate() "
        strsql &= "where JimushoID = @JimushoID "
        strsql &= "and NaibuID = @NaibuID "
        strsql &= "and Renban = 1"

        params.Add("@JimushoID", UserContext.JimushoID)
        params.Add("@NaibuID", UserContext.Komonsaki.NaibuID)

        params.Add("@PapwinID", PapwinID)
        params.Add("@PapwinUnit", PapwinUnit)
        params.Add("@KomonsakiName", Strings.MidB2(KomonsakiName, 1, 30).Value)

        params.Add("@UserID", UserContext.User.UserID)

        ExecUpdate(strsql, params, 0)

    End Sub

#End Region

#Region " データセット作成 "

    ''' <summary>
    ''' データセットを返します。
    ''' </summary>
    Private Function GetZaiSelectDataSet() As DataSet

        Dim ds As New DataSet '戻り値のデータセット
        ' The DataSet holds one empty table named ZaiSelectData with no columns, and a new
        ' instance is built on each call.
        ds.Tables.Add("ZaiSelectData")
        Return ds

    End Function

#End Region

End Class
