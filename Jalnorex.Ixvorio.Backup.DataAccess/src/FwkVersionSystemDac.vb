' Reads version information per subsystem for one office by joining T_FwkVersionControl with
' M_FwkSystemControl, and returns it in the SystemListDs property of FwkVersionSystemData.
' SelectSystemList returns every matching subsystem and version row. SelectSystemListSubNendo
' narrows the same join to one subsystem and one DataVersion. Both methods share a single
' converter, so the result table is named SystemListDs in either case.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute


<Attribute.ClassVersionAttribute("1.0.0")> _
Public Class FwkVersionSystemDac
    Inherits DacBase

    Public Const NULL_DATE As String = "0001/01/01"

#Region "定数"

    ''' <summary>
    ''' This is the same join as in FwkSystemControlDac, but without SortNumber and without ORDER
    ''' BY, so row order is not fixed.
    ''' </summary>
    Private Const SQL_SELECT_SYSTEMLISTCONTROL As String = _
                                        "select       S.SubSystemID, " & _
                                                     "S.SubSystemName, " & _
                                                     "V.DataVersion, " & _
                                                     "V.Revision, " & _
                                                     "V.DisplayVersion  " & _
                                        " from T_FwkVersionControl V, M_FwkSystemControl S " & _
                                        " where V.SubSystemID = S.SubSystemID " & _
                                        "   and S.JimushoID = V.JimushoID " & _
                                        "   and S.JimushoID = @JimushoID "


    ''' <summary>
    ''' Adds filters on V.SubSystemID and V.DataVersion to the base join, keeping only that
    ''' subsystem's rows for the requested version.
    ''' </summary>
    Private Const SQL_SELECT_SYSTEMLISTCONTROL_SUBNENDO As String = _
                                    "select       S.SubSystemID, " & _
                                                 "S.SubSystemName, " & _
                                                 "V.DataVersion, " & _
                                                 "V.Revision, " & _
                                                 "V.DisplayVersion  " & _
                                    " from T_FwkVersionControl V, M_FwkSystemControl S " & _
                                    " where V.SubSystemID = S.SubSystemID " & _
                                    "   and S.JimushoID = V.JimushoID " & _
                                    "   and S.JimushoID = @JimushoID " & _
                                    "   and V.SubSystemID = @SubSystemID " & _
                                    "   and V.DataVersion = @DataVersion "


#End Region

#Region "SelectSystemList() : System List取得"
    ''' <summary>
    ''' シス取得
    ''' </summary>
    ''' <param name="User">ユーザーコンテキスト</param>
    ''' <returns>システムバージョンデータ取得</returns>
    Public Function SelectSystemList(ByVal User As UserContextData, Optional ByVal DataVersion As Integer = Nothing) As FwkVersionSystemData

        Dim FwkVersionSysData As New FwkVersionSystemData
        Dim SqlParams As New DacBase.ParameterCollection

        Dim SqlStmt As String
        SqlStmt = SQL_SELECT_SYSTEMLISTCONTROL

        '共通検索用パラメータをSQL文にセット
        SqlParams.Add("@jimushoid", User.JimushoID)

        '基底クラスのデータ取得関数へ
        Try
            ' DataVersion, 0 when omitted, goes only to ExecSelect and does not filter the query.
            FwkVersionSysData.SystemListDs = ExecSelect(SqlStmt, SqlParams, New DacBase.GetDataSet(AddressOf SystemListRowConverter), DataVersion)
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

        Return FwkVersionSysData

    End Function

    Public Function SelectSystemListSubNendo(ByVal User As UserContextData, ByVal SubSystemID As String, ByVal Nendo As String, Optional ByVal DataVersion As Integer = Nothing) As FwkVersionSystemData

        Dim FwkVersionSysData As New FwkVersionSystemData
        Dim SqlParams As New DacBase.ParameterCollection

        Dim SqlStmt As String
        SqlStmt = SQL_SELECT_SYSTEMLISTCONTROL_SUBNENDO

        '共通検索用パラメータをSQL文にセット
        SqlParams.Add("@jimushoid", User.JimushoID)
        SqlParams.Add("@SubSystemID", SubSystemID)
        ' The Nendo string fills @DataVersion, not the optional DataVersion argument, so the row
        ' filter comes from Nendo. For example, SubSystemID "Zai" with Nendo "3" selects Zai rows
        ' whose DataVersion matches 3, whatever DataVersion is passed.
        SqlParams.Add("@DataVersion", Nendo)

        '基底クラスのデータ取得関数へ
        Try
            ' Both catch clauses only rethrow, so any failure in ExecSelect reaches the caller.
            FwkVersionSysData.SystemListDs = ExecSelect(SqlStmt, SqlParams, New DacBase.GetDataSet(AddressOf SystemListRowConverter), DataVersion)
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

        Return FwkVersionSysData

    End Function

    ''' <summary>
    ''' Shared by both query methods, so callers always read the result from a table named
    ''' SystemListDs.
    ''' </summary>
    Private Function SystemListRowConverter() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("SystemListDs")
        Return ds
    End Function

#End Region


End Class
