Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>
''' Client of the storage service's REST API (JSON over HTTP) at ApiUrl of
''' HKCU\Software\JalnorexSmartStorage. A call that fails (no service, no URL) gives ReturnCode
''' "99" with the error as ReturnMessage, so the screens take their own "not available" path.
''' </summary>
Public Class SmartStorageAPI

    ''' <summary>The service's base URL, ending with "/".</summary>
    Public Shared ReadOnly Property ApiURL As String
        Get
            Dim url As String = If(RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\JalnorexSmartStorage", "ApiUrl"), "").Trim()
            Return If(url = "" OrElse url.EndsWith("/"), url, url & "/")
        End Get
    End Property

    ''' <summary>The storage account of an Acme ID ("90" login failed, "91" not subscribed).</summary>
    Public Function GetStorageAccount(ByVal id As String, ByVal password As String) As StorageAccountModel
        Return Send(Of StorageAccountModel)("Account/GetStorageAccount", JsonConvert.SerializeObject(New With {.Id = id, .Password = password}))
    End Function

    ''' <summary>The account's folder tree.</summary>
    Public Function GetDirectoryInfo(ByVal storageAccount As String) As StorageDirectoryInfoModel
        Return Send(Of StorageDirectoryInfoModel)("Directory/GetDirectoryInfo?storageAccount=" & Uri.EscapeDataString(storageAccount), Nothing)
    End Function

    ''' <summary>The database backup file in the folder (ReturnCode "00" when there is one).</summary>
    Public Function HasEpapBackup(ByVal storageAccount As String, ByVal folder As String) As StorageFileDetailModel
        Return Send(Of StorageFileDetailModel)("File/HasEpapBackup?storageAccount=" & Uri.EscapeDataString(storageAccount) & "&path=" & Uri.EscapeDataString(folder), Nothing)
    End Function

    Private Function Send(Of T As {StorageResultModel, New})(ByVal query As String, ByVal body As String) As T
        Try
            Using client As New WebClient()
                client.Encoding = Encoding.UTF8
                client.Headers(HttpRequestHeader.ContentType) = "application/json"
                Dim url As String = ApiURL & query
                Dim json As String = If(body Is Nothing, client.DownloadString(url), client.UploadString(url, body))
                Return JsonConvert.DeserializeObject(Of T)(json)
            End Using
        Catch ex As Exception
            Return New T With {.ReturnCode = "99", .ReturnMessage = ex.Message}
        End Try
    End Function

End Class

''' <summary>What every answer of the storage service carries.</summary>
Public Class StorageResultModel
    Public Property ReturnCode As String
    Public Property ReturnMessage As String
End Class

Public Class StorageAccountModel
    Inherits StorageResultModel
    Public Property Account As String
End Class

Public Class StorageDirectoryInfoModel
    Inherits StorageResultModel
    Public Property Node As NodeInfo
End Class

''' <summary>A folder of the storage and its sub-folders.</summary>
Public Class NodeInfo
    Public Property DirectoryName As String
    Public Property FullName As String
    Public Property ChildNode As New List(Of NodeInfo)
End Class

Public Class StorageFileDetailModel
    Inherits StorageResultModel
    Public Property FileName As String
    Public Property FileSize As Long
    Public Property LastWriteTime As DateTime
End Class
