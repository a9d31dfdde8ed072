' Reads the backup-information rows of one office from M_CmmBackupInfo into a typed
' CmmBackupInfoData, either on its own or on a connection and transaction the caller supplies.
' SelectInfo builds and runs the query, and GetCmmBackupInfo supplies the DataSet it is read into.
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

''' <summary>
''' バックアップ情報マスタ(M_CmmBackupInfo)に対するデータ操作を取り扱うDAO
''' </summary>
''' <remarks></remarks>
<ClassVersion("11.1.0")> _
Public Class CmmBackupInfoDac
    Inherits DacBase
    ''' <summary>
    ''' CmmBackupInfoのテーブル名
    ''' </summary>
    ''' <remarks></remarks>
    Private Const TableName As String = "M_CmmBackupInfo"

    ''' <summary>
    ''' データセット格納キー値
    ''' </summary>
    '''<value></value>
    '''<remarks></remarks>
    '''-------------------------------------------------------------------
    '''<histry>
    '''</histry>
    Public ReadOnly Property TypeDataSetId() As String
        Get
            Return "CmmBackupInfoData"
        End Get
    End Property

    ''' <summary>
    ''' バックアップ情報を取得する処理
    ''' </summary>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <param name="con">DBコネクション</param>
    ''' <param name="trans">トランザクションオブジェクト</param>
    ''' <returns>取得DataSet</returns>
    ''' <remarks></remarks>
    Public Function SelectInfo(ByVal jimushoID As String, _
            Optional ByVal con As System.Data.SqlClient.SqlConnection = Nothing, _
            Optional ByVal trans As System.Data.SqlClient.SqlTransaction = Nothing, _
            Optional ByVal dataVersion As Integer = Nothing) _
            As DataSet
        Dim sql As New StringBuilder
        Dim prmc As New DacBase.ParameterCollection
        prmc.Add("@JimushoID", jimushoID)

        ' The SELECT text comes from the base class, built from an empty CmmBackupInfoData, the
        ' collection already holding @JimushoID, and the table name.
        sql.Append(GetSelectSQL(New CmmBackupInfoData, prmc, TableName))

        Dim getSql As String = sql.ToString

        ' When a connection is given, the query runs on it within trans and so takes part in the
        ' caller's transaction; a dataVersion left out arrives as 0.
        If con Is Nothing Then
            Return ExecSelect(getSql, prmc, _
                AddressOf GetCmmBackupInfo, dataVersion)
        Else
            Return ExecSelect(con, trans, getSql, prmc, _
                AddressOf GetCmmBackupInfo, dataVersion)
        End If

    End Function

    ''' <summary>
    ''' バックアップ情報のデータセットを返すデリゲート
    ''' </summary>
    ''' <returns>取得DataSet</returns>
    ''' <remarks></remarks>
    Private Function GetCmmBackupInfo() As DataSet

        Dim retDataSet As New CmmBackupInfoData
        ' CaseSensitive on the DataSet makes string comparisons in its tables, such as Select
        ' filters and sorting, distinguish upper and lower case.
        retDataSet.CaseSensitive = True

        Return retDataSet

    End Function

End Class
