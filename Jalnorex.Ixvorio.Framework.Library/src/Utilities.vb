Imports System.IO

Namespace Library

    ''' <summary>DataSet helpers (a Module: the code calls SetCaseSensitive unqualified).</summary>
    Public Module DataSetUtil

        ''' <summary>Sets CaseSensitive on the DataSet and on each of its tables.</summary>
        Public Sub SetCaseSensitive(ByVal ds As DataSet, ByVal caseSensitive As Boolean)
            ds.CaseSensitive = caseSensitive
            For Each table As DataTable In ds.Tables
                table.CaseSensitive = caseSensitive
            Next
        End Sub

    End Module

    ''' <summary>Month counts between dates.</summary>
    Public NotInheritable Class TsukisuUtil

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The number of whole months from fromDate to toDate, both days included, rounded down:
        ''' 1 April to 31 March is 12.
        ''' </summary>
        Public Shared Function TsukisuCalcDown(ByVal fromDate As DateTime, ByVal toDate As DateTime) As Integer
            Dim months As Integer = (toDate.Year - fromDate.Year) * 12 + toDate.Month - fromDate.Month + 1
            While months > 0 AndAlso fromDate.Date.AddMonths(months).AddDays(-1) > toDate.Date
                months -= 1
            End While
            Return Math.Max(months, 0)
        End Function

    End Class

    ''' <summary>
    ''' Encoded settings and files. Stand-in: the settings and files this program ships and
    ''' exchanges are plain (the password bytes are the text itself, custody files are plain zip
    ''' files), so decoding hands them on unchanged and the key is not used.
    ''' </summary>
    Public NotInheritable Class FileEncoder

        ''' <summary>The text of the bytes (UTF-8); "" for Nothing.</summary>
        Public Shared Function DecodeString(ByVal data As Byte(), ByVal key As String) As String
            If data Is Nothing Then Return ""
            Return Text.Encoding.UTF8.GetString(data)
        End Function

        ''' <summary>Writes inFile to outFile.</summary>
        Public Shared Sub Decode(ByVal inFile As String, ByVal outFile As String, ByVal key As String)
            File.Copy(inFile, outFile, True)
        End Sub

    End Class

    ''' <summary>
    ''' Files of the cloud service, through its web API at the setting SystemInfo\CloudServiceURL:
    ''' the cloud holds the program folder's files (by their path under SystemInfo\ePAPFolder), and
    ''' unpacks an uploaded zip where its database server reads it. A service that can't be reached
    ''' ends in Pap05InvalidOperationException, a file it does not hold in FileNotFoundException.
    ''' </summary>
    Public Class CloudUtil

        ''' <summary>Downloads the cloud's copy of the file at path and returns the local copy's path.</summary>
        Public Function FileDownload(ByVal path As String) As String
            Dim root As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
            Dim name As String = If(root <> "" AndAlso path.StartsWith(root, StringComparison.OrdinalIgnoreCase), path.Substring(root.Length), path)
            Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalnorexSoftware", "ePAP", "Temp", "Cloud")
            Dim local As String = IO.Path.Combine(folder, path.Substring(path.LastIndexOfAny({"/"c, "\"c}) + 1))
            Directory.CreateDirectory(folder)
            Service(path, Sub(client) client.DownloadFile(ServiceUrl("File/Download") & "?path=" & Uri.EscapeDataString(name), local))
            Return local
        End Function

        ''' <summary>Uploads a zip file; returns the service's file list (a FileListModel), the unpacked folder first.</summary>
        Public Function ZipFileUpload(ByVal authKey As Object, ByVal zipPath As String) As Object
            Dim answer As Byte() = Nothing
            Service(zipPath, Sub(client)
                                 client.Headers("AuthKey") = NullReplace.NStr(authKey)
                                 answer = client.UploadData(ServiceUrl("File/ZipUpload"), File.ReadAllBytes(zipPath))
                             End Sub)
            Using stream As New MemoryStream(answer)
                Return New Runtime.Serialization.Json.DataContractJsonSerializer(GetType(Jalnorex.EpapCloud.EpapWebapi.Model.FileListModel)).ReadObject(stream)
            End Using
        End Function

        Private Shared Function ServiceUrl(ByVal operation As String) As String
            Return RegUtil.GetSettingString("CloudServiceURL", "SystemInfo").TrimEnd("/"c) & "/webapi/" & operation
        End Function

        Private Shared Sub Service(ByVal path As String, ByVal work As Action(Of Net.WebClient))
            Try
                Using client As New Net.WebClient()
                    work(client)
                End Using
            Catch ex As Net.WebException When TypeOf ex.Response Is Net.HttpWebResponse AndAlso
                                              DirectCast(ex.Response, Net.HttpWebResponse).StatusCode = Net.HttpStatusCode.NotFound
                Throw New FileNotFoundException("クラウドサービスにファイルがありません。[" & path & "]", path, ex)
            Catch ex As Net.WebException
                Throw New Pap05InvalidOperationException("クラウドサービスに接続できません。[" & path & "]", ex)
            End Try
        End Sub

    End Class

    ''' <summary>Urgent notices from the download service (filled by the UI's download library).</summary>
    Public Class InfoResultModel

        Public Class JuyoInfo
            Public Property PublicDateFrom As String
            Public Property Title As String
            Public Property URL As String
        End Class

        Public Property JuyoInfoList As New List(Of JuyoInfo)
        ''' <summary>True while a service failure is announced.</summary>
        Public Property ShogaiKbn As Boolean
    End Class

    ''' <summary>Imported by Common.UI's frmCmmKojinMenu.YearTransferAndHelpers; none of its members is used.</summary>
    Public Module AssemblyVersion
    End Module

    ''' <summary>
    ''' String functions that the code calls unqualified (frmCmmZaiSelect MidB$(...),
    ''' CmmImportExportLogic RemoveSpace(...)).
    ''' </summary>
    Public Module StringUtil

        ''' <summary>Strings.RemoveSpace: removes half- and full-width spaces.</summary>
        Public Function RemoveSpace(ByVal str As Object) As String
            Return Strings.RemoveSpace(str)
        End Function

        ''' <summary>Strings.MidB: bytes start..start+length-1 of the Shift_JIS form.</summary>
        Public Function MidB(ByVal str As String, ByVal start As Integer, ByVal length As Integer) As String
            Return Strings.MidB(str, start, length)
        End Function

    End Module

    ''' <summary>
    ''' The DocuWorks desktop program (frmCmmOutputInitChkSettei). Stand-in: DocuWorks is a
    ''' Windows program and none is installed where this runs, so its kind is None and it has no path.
    ''' </summary>
    Public Class DocuworksUtil

        Public Enum DocuworksShurui
            None = 0
        End Enum

        Public ReadOnly Property Shurui As DocuworksShurui = DocuworksShurui.None

        ''' <summary>The path of the DocuWorks Desk program; "" when it is not installed.</summary>
        Public ReadOnly Property DwdeskExePath As String = ""

    End Class

End Namespace
