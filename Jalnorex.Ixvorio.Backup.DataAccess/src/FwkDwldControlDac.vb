' Reads the download control row for one office from M_FwkDwldControl, keyed by the JimushoID of
' the given user context. IsScheduleDownload reduces that row to a yes/no flag through a scalar
' query. GetFwkDwldControlData returns the whole row as a DataSet, or an empty table of the same
' name when no download web service URL is configured. Both log any exception before passing it
' on.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Imports System.Text


<ClassVersionAttribute("1.32.2")> _
Public Class FwkDwldControlDac
    Inherits DacBase

#Region "Get Data"
    ''' <summary>
    ''' Only a DownloadType of exactly "1" gives True. Any other string that NullReplace.NStr
    ''' returns from the scalar result gives False.
    ''' </summary>
    Public Function IsScheduleDownload(ByVal User As UserContextData) _
                             As Boolean

        Dim SqlParams As DacBase.ParameterCollection
        Dim DownloadType As String

        '---- [SQLStatement] Start
        Dim sql As New StringBuilder
        '           [SQL Parameter]
        SqlParams = New DacBase.ParameterCollection
        Try
            sql.Append("select DownloadType ")
            sql.Append("from   M_FwkDwldControl ")
            sql.Append("where  JimushoID = @JimushoID ")

            SqlParams.Add("@JimushoID", User.JimushoID)
            DownloadType = NullReplace.NStr(ExecScalar(sql.ToString, SqlParams, 0))

            If DownloadType = "1" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Throw without an argument rethrows the caught exception after logging, so callers
            ' still see where it was first raised.
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
            Throw
        End Try

    End Function

    Public Function GetFwkDwldControlData(ByVal User As UserContextData) _
                            As DataSet

        Dim SqlParams As DacBase.ParameterCollection

        '---- [SQLStatement] Start
        Dim sql As New StringBuilder
        '           [SQL Parameter]
        SqlParams = New DacBase.ParameterCollection
        Try

            '■Webサービス
            If (RegUtil.GetSettingString("DownloadWebServiceURL", "SystemInfo") = "") Then
                Dim ds As New DataSet
                ds.Tables.Add("FwkDwldControlDs")
                Return ds
            End If


            sql.Append("select * ")
            sql.Append("from   M_FwkDwldControl ")
            sql.Append("where  JimushoID = @JimushoID ")

            SqlParams.Add("@JimushoID", User.JimushoID)

            Return ExecSelect(sql.ToString, SqlParams, New GetDataSet(AddressOf DataSetConverter), 0)

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
            Throw
        End Try

    End Function


#End Region

    ''' <summary>
    ''' Factory given to ExecSelect as its GetDataSet delegate. Its table name must match the early
    ''' return in GetFwkDwldControlData.
    ''' </summary>
    Private Function DataSetConverter() _
                     As DataSet

        '新しいデータセットを取得
        Dim ds As New DataSet
        ds.Tables.Add("FwkDwldControlDs")
        Return ds

    End Function

End Class
