' Reads version numbers for one office from T_FwkVersionControl and returns them wrapped in
' FwkVersionControlData. SelectDataVersion lists the DataVersion of every subsystem except Fwk,
' Cmm and Kyu. GetZaiRevision fetches only the Revision of the Zai subsystem at DataVersion 0.
' Both fill the same FwkVersionControlDs property through one converter, so the table name is
' shared but the column it holds depends on which method ran.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute


<Attribute.ClassVersionAttribute("1.33.0")> _
    Public Class FwkVersionControlDac
    Inherits DacBase

    Public Const NULL_DATE As String = "0001/01/01"

#Region "定数"

    ''' <summary>
    ''' The three excluded subsystem IDs are matched literally, so every other subsystem ID in the
    ''' table is returned.
    ''' </summary>
    Private Const SQL_SELECT_FWKVERSIONCONTROL As String = _
                                "select DataVersion from T_FwkVersionControl " _
                                 & " where jimushoid = @jimushoid and Subsystemid <> 'Fwk' and subsystemid <> 'Cmm' and subsystemid <> 'Kyu'"
#End Region

    Private con As SqlConnection
    Private cmd As SqlCommand
    Private trans As SqlTransaction
    Private p As SqlParameter


#Region "SelectDataVersion() : システム別バージョン取得"
    Public Function SelectDataVersion(ByVal User As UserContextData, Optional ByVal DataVersion As Integer = Nothing) As FwkVersionControlData

        Dim FwkVersionControlData As New FwkVersionControlData
        Dim SqlParams As New DacBase.ParameterCollection

        Dim SqlStmt As String
        SqlStmt = SQL_SELECT_FWKVERSIONCONTROL

        '共通検索用パラメータをSQL文にセット
        SqlParams.Add("@jimushoid", User.JimushoID)

        '基底クラスのデータ取得関数へ
        FwkVersionControlData.FwkVersionControlDs = ExecSelect(SqlStmt, SqlParams, New DacBase.GetDataSet(AddressOf DataVersionRowConverter), DataVersion)

        Return FwkVersionControlData

    End Function

    ''' <summary>
    ''' The last argument to ExecSelect is fixed at 0 here, whereas SelectDataVersion passes along
    ''' its caller's DataVersion. Neither method catches exceptions, so any exception from
    ''' ExecSelect reaches the caller directly.
    ''' </summary>
    Public Function GetZaiRevision(ByVal user As UserContextData) As FwkVersionControlData

        Dim FwkVersionControlData As New FwkVersionControlData
        Dim SqlParams As New DacBase.ParameterCollection

        Dim SqlStmt As String = "select Revision from T_FwkVersionControl where JimushoID=@JimushoID AND SubSystemID='Zai' AND DataVersion=0"

        '共通検索用パラメータをSQL文にセット
        SqlParams.Add("@JimushoID", user.JimushoID)

        '基底クラスのデータ取得関数へ
        FwkVersionControlData.FwkVersionControlDs = ExecSelect(SqlStmt, SqlParams, New DacBase.GetDataSet(AddressOf DataVersionRowConverter), 0)

        Return FwkVersionControlData

    End Function


    Private Function DataVersionRowConverter() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("FwkVersionControlDs")
        Return ds
    End Function

#End Region


End Class
