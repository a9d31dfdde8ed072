Imports System.IO
Imports System.Net
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

Namespace UI

    ''' <summary>The answers of the news/download service.</summary>
    Public Class SmartUpdate

        ''' <summary>Whether a call succeeded, and its error message.</summary>
        Public Class ResultInfo
            Public Property IsSuccess As Boolean
            Public Property ErrMessage As String
        End Class

        ''' <summary>Tables of the service (M_DwldCategory, M_DwldFixGuide ...).</summary>
        Public Class ResultDataSet
            Public Property ResultData As New ResultInfo
            Public Property Ds As New DataSet
        End Class

        ''' <summary>The notices (C_DwldNewsShow, NewsNendo) and the folder of their pages.</summary>
        Public Class ResultDataSetCloud
            Inherits ResultDataSet
            Public Property HTMLPath As String
        End Class

    End Class

    ''' <summary>
    ''' Client of the news/download service at SystemInfo\DownloadWebServiceURL: each call reads
    ''' [URL]/[operation] as DataSet XML. Without the setting the service is not connected.
    ''' </summary>
    Public Class DownloadLibrary

        Private ReadOnly Property ServiceUrl As String
            Get
                Return If(RegUtil.GetSettingString("DownloadWebServiceURL", "SystemInfo"), "").TrimEnd("/"c)
            End Get
        End Property

        ''' <summary>Whether the service answers.</summary>
        Public ReadOnly Property IsConnect As SmartUpdate.ResultInfo
            Get
                If ServiceUrl = "" Then Return New SmartUpdate.ResultInfo With {.ErrMessage = "お知らせサービスの接続先が設定されていません。"}
                Try
                    Read("IsConnect")
                    Return New SmartUpdate.ResultInfo With {.IsSuccess = True}
                Catch ex As WebException
                    Return New SmartUpdate.ResultInfo With {.ErrMessage = ex.Message}
                End Try
            End Get
        End Property

        Private Function Read(ByVal operation As String, ByVal ParamArray query As String()) As DataSet
            If ServiceUrl = "" Then Throw New WebException("お知らせサービスの接続先が設定されていません。", WebExceptionStatus.ConnectFailure)
            Dim url As String = ServiceUrl & "/" & operation
            If query.Length > 0 Then url &= "?" & String.Join("&", query.Select(Function(q) Uri.EscapeUriString(q)))
            Using client As New WebClient() With {.Encoding = Text.Encoding.UTF8}, reader As New StringReader(client.DownloadString(url))
                Dim ds As New DataSet()
                ds.ReadXml(reader, XmlReadMode.ReadSchema)
                Return ds
            End Using
        End Function

        ''' <summary>The screen's categories and guide texts.</summary>
        Public Function GetWindowContext(ByVal ctx As UserContextData) As SmartUpdate.ResultDataSet
            Return New SmartUpdate.ResultDataSet With {.Ds = Read("GetWindowContext"), .ResultData = New SmartUpdate.ResultInfo With {.IsSuccess = True}}
        End Function

        ''' <summary>The program's installed subsystems and versions, as the service is asked about them.</summary>
        Public Function GetePAPInfo(ByVal ctx As UserContextData) As DataSet
            Dim ds As New DataSet("ePAPInfo")
            Dim t As DataTable = ds.Tables.Add("ePAPInfo")
            t.Columns.Add("JimushoID")
            t.Columns.Add("UserID")
            t.Rows.Add(ctx.JimushoID, ctx.User.UserID)
            Return ds
        End Function

        ''' <summary>The notices of the year nendo (or the latest n) for the installation that ePAPInfo names (each of its values is sent).</summary>
        Public Function GetNewsInfo(ByVal ctx As UserContextData, ByVal ePAPInfo As DataSet, ByVal nendo As String, ByVal isAll As Boolean) As SmartUpdate.ResultDataSetCloud
            Dim info As DataTable = ePAPInfo.Tables(0)
            Dim ds As DataSet = Read("GetNewsInfo", info.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName & "=" & NullReplace.NStr(info.Rows(0)(c))).
                                                    Concat({"Nendo=" & nendo}).ToArray())
            Return New SmartUpdate.ResultDataSetCloud With {.Ds = ds, .ResultData = New SmartUpdate.ResultInfo With {.IsSuccess = True},
                                                            .HTMLPath = Path.Combine(RegUtil.GetSettingString("ePAPFolder", "SystemInfo"), "Download", "html")}
        End Function

        ''' <summary>The urgent notices (kind "2": the notice board).</summary>
        Public Function GetJuyoInfoWEBData(ByVal ctx As UserContextData, ByVal kind As String) As InfoResultModel
            Dim ds As DataSet = Read("GetJuyoInfo", "Kind=" & kind)
            Dim result As New InfoResultModel
            If ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    result.JuyoInfoList.Add(New InfoResultModel.JuyoInfo With {.PublicDateFrom = NullReplace.NStr(row("PublicDateFrom")),
                                            .Title = NullReplace.NStr(row("Title")), .URL = NullReplace.NStr(row("URL"))})
                Next
            End If
            Return result
        End Function

    End Class

End Namespace

Namespace UI

    ''' <summary>A folder of the online storage and its sub-folders.</summary>
    Public Class NodeInfo
        Public Property DirectoryName As String
        Public Property FullName As String
        Public Property ChildNode As New List(Of NodeInfo)
    End Class

    ''' <summary>The folder tree of an online storage account (ReturnCode "00" = read).</summary>
    Public Class StorageDirectoryInfoModel
        Public Property ReturnCode As String
        Public Property ReturnMessage As String
        Public Property Node As NodeInfo
    End Class

End Namespace
