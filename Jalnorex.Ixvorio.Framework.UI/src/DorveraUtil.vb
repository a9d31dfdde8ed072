Imports System.Configuration
Imports System.IO
Imports System.Net
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

Namespace UI

    ''' <summary>
    ''' The office's web portal and online services (portal pages, online custody, filing
    ''' forms). The pages are under the address in the program's settings (appSettings
    ''' "PortalUrl"): [PortalUrl]/[site]/[category]/[item]. The online services answer at
    ''' appSettings "DorveraServiceUrl"; without it every service call fails with a WebException
    ''' (the screens' own connection-failure messages).
    ''' </summary>
    Public Class DorveraUtil

        ''' <summary>The site of a portal page.</summary>
        Public Enum siteShuruiEnum
            Hiroba = 0
            Tsudoi = 1
            Dorvera = 2
            Yuri = 3
            Link = 4
            KeieiJikoShindanCRD = 5
            ePapLicence = 6
            SideMenuLogout = 7
            Meeting = 8
            Sozokuzei = 9
            LOUNGE = 10
        End Enum

        Private Shared Function Setting(ByVal key As String) As String
            Return If(ConfigurationManager.AppSettings(key), "").TrimEnd("/"c)
        End Function

#Region "Portal pages"
        ''' <summary>How the page item of category on site is opened (IsInternetConnect False without a portal address).</summary>
        Public Function GetWebMenuContext(ByVal ctx As UserContextData, ByVal site As siteShuruiEnum, ByVal category As String, ByVal item As String) As WebMenuContextData
            Dim baseUrl As String = Setting("PortalUrl")
            Dim url As String = If(baseUrl = "", "", String.Join("/", baseUrl, site.ToString(), category, item))
            Return New WebMenuContextData With {.NonAutoLoginUrl = url, .AutoLoginUrl = url, .IsAutoLogin = False,
                                                .IsBrowserView = True, .IsInternetConnect = baseUrl <> ""}
        End Function

        ''' <summary>The portal page of a notice, signed in as the user when an ID is given.</summary>
        Public Function GetDwldHirobaInfoContext(ByVal userID As String, ByVal password As String, ByVal noticeUrl As String, ByVal noticeID As String,
                                                 ByVal category As String, ByVal item As String) As WebMenuContextData
            Dim context As WebMenuContextData = GetWebMenuContext(Nothing, siteShuruiEnum.Hiroba, category, item)
            context.UserID = userID
            context.Password = password
            context.IsAutoLogin = Not String.IsNullOrEmpty(userID) AndAlso context.IsInternetConnect
            If Not String.IsNullOrEmpty(noticeUrl) Then context.NonAutoLoginUrl = noticeUrl
            Return context
        End Function

        ''' <summary>Opens the page in the browser; an error message when the portal is not reachable.</summary>
        Public Sub ShowWeb(ByVal context As WebMenuContextData, ByVal site As siteShuruiEnum)
            Dim url As String = If(context.IsAutoLogin, context.AutoLoginUrl, context.NonAutoLoginUrl)
            If Not context.IsInternetConnect OrElse String.IsNullOrEmpty(url) Then
                UIUtil.ShowErrorMessage("インターネットに接続できないため、ページを表示できません。")
                Return
            End If
            ' Mono (6.x) hands no URL to the desktop's browser: on Unix the page goes to xdg-open.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start(New ProcessStartInfo("xdg-open", url) With {.UseShellExecute = False}) Else Process.Start(url)
        End Sub

        Private Sub ShowPage(ByVal ctx As UserContextData, ByVal site As siteShuruiEnum, ByVal category As String, ByVal item As String)
            ShowWeb(GetWebMenuContext(ctx, site, category, item), site)
        End Sub

        ''' <summary>The online manual of a screen.</summary>
        Public Sub onLineManual2(ByVal ctx As UserContextData, ByVal manualID As String)
            ShowPage(ctx, siteShuruiEnum.Hiroba, "Manual", manualID)
        End Sub

        Public Sub ShowFormHelp(ByVal ctx As UserContextData, ByVal userID As String, ByVal formID As String)
            ShowPage(ctx, siteShuruiEnum.Dorvera, "FormHelp", formID)
        End Sub

        Public Sub ShowPdfFormHelp(ByVal ctx As UserContextData, ByVal userID As String, ByVal formID As String)
            ShowPage(ctx, siteShuruiEnum.Dorvera, "PdfFormHelp", formID)
        End Sub

        Public Sub ShowPdfFormKisai(ByVal ctx As UserContextData, ByVal userID As String, ByVal formID As String)
            ShowPage(ctx, siteShuruiEnum.Dorvera, "PdfFormKisai", formID)
        End Sub

        Public Sub ShowFormRenkei(ByVal ctx As UserContextData, ByVal userID As String, ByVal formID As String)
            ShowPage(ctx, siteShuruiEnum.Dorvera, "FormRenkei", formID)
        End Sub

        Public Sub ShowFormRireki(ByVal ctx As UserContextData, ByVal userID As String)
            ShowPage(ctx, siteShuruiEnum.Dorvera, "FormRireki", "")
        End Sub

        Public Sub ShowTodokede(ByVal ctx As UserContextData, ByVal userID As String)
            ShowPage(ctx, siteShuruiEnum.Dorvera, "Todokede", "")
        End Sub

        Public Sub ShowStorage(ByVal ctx As UserContextData, ByVal userID As String)
            ShowPage(ctx, siteShuruiEnum.Yuri, "Storage", "")
        End Sub

        Public Sub ShowHirobaStorage(ByVal ctx As UserContextData, ByVal userID As String)
            ShowPage(ctx, siteShuruiEnum.Hiroba, "Storage", "")
        End Sub

        Public Sub ShowTsudoi(ByVal ctx As UserContextData, ByVal userID As String, ByVal hirobaUserID As String, ByVal hirobaPassword As String)
            ShowPage(ctx, siteShuruiEnum.Tsudoi, "TsudoiWebMenu", "Top")
        End Sub
#End Region

#Region "Online services"
        ''' <summary>Calls an operation of the online service for the office with the call's values (name, value, name, value ...)
        ''' and reads its answer (DataSet XML).</summary>
        Private Shared Function CallService(ByVal ctx As UserContextData, ByVal operation As String, ByVal ParamArray values As String()) As DataSet
            Dim baseUrl As String = Setting("DorveraServiceUrl")
            If baseUrl = "" Then Throw New WebException("オンラインサービスに接続できません。(" & operation & ")", WebExceptionStatus.ConnectFailure)
            Dim url As String = baseUrl & "/" & operation & "?JimushoID=" & Uri.EscapeDataString(If(ctx Is Nothing, "", ctx.JimushoID))
            For i As Integer = 0 To values.Length - 2 Step 2
                url &= "&" & values(i) & "=" & Uri.EscapeDataString(If(values(i + 1), ""))
            Next
            Using client As New WebClient(), reader As New StringReader(client.DownloadString(url))
                Dim ds As New DataSet()
                ds.ReadXml(reader)
                Return ds
            End Using
        End Function

        Private Shared Function FirstValue(ByVal ds As DataSet) As String
            If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return ""
            Return Convert.ToString(ds.Tables(0).Rows(0)(0))
        End Function

        ''' <summary>The office's key of the online custody service ("" when it has none).</summary>
        Public Function GetAttestationKey(ByVal ctx As UserContextData) As String
            Try
                Return FirstValue(CallService(ctx, "GetAttestationKey"))
            Catch ex As WebException
                Logger.Instance.WriteTrace(LogLevel.Warn, "GetAttestationKey", ex.ToString())
                Return ""
            End Try
        End Function

        ''' <summary>The office's clients as the online service holds them.</summary>
        Public Function GetDorveraKomonsakiList(ByVal ctx As UserContextData) As DataSet
            Return CallService(ctx, "GetKomonsakiList")
        End Function

        ''' <summary>Sends the changed clients to the online service, each with the link record that the caller wrote for it
        ''' (T_FwkKomonsakiRenkei: the service's client number and the update time, with which the service stamps the
        ''' link); its answer: the link state of each client.</summary>
        Public Function DorveraKomonsakiUpdate(ByVal ctx As UserContextData, ByVal updates As DorveraUpdateData()) As KomonsakiRenkeiData()
            Dim links As DataTable = New ServiceGateway.FwkDorveraLogicGW().GetKomonsakiRenkeiList(ctx).Tables(0)
            Dim values As New List(Of String)
            For Each update As DorveraUpdateData In updates
                Dim link As DataRow = links.Rows.Cast(Of DataRow)().FirstOrDefault(Function(r) NullReplace.NStr(r("KomonsakiID")) = update.KomonsakiID)
                Dim time As Object = If(link Is Nothing, DBNull.Value, link("UpdateTime"))
                values.AddRange({"KomonsakiID", update.KomonsakiID, "UpdateKbn", update.UpdateKbn,
                                 "DorveraClientNo", If(link Is Nothing, "", NullReplace.NStr(link("DorveraClientNo"))),
                                 "UpdateTime", If(IsDBNull(time), "", CDate(time).ToString("s"))})
            Next
            Dim ds As DataSet = CallService(ctx, "KomonsakiUpdate", values.ToArray())
            If ds.Tables.Count = 0 Then Return New KomonsakiRenkeiData() {}
            Return ds.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) New KomonsakiRenkeiData With {
                .KomonsakiID = NullReplace.NStr(r("KomonsakiID")), .DorveraClientNo = NullReplace.NStr(r("DorveraClientNo"))}).ToArray()
        End Function

        ''' <summary>True when the office's contract has no client limit.</summary>
        Public Function IsDorveraKomonsakiUnlimited(ByVal ctx As UserContextData) As Boolean
            Return FirstValue(CallService(ctx, "IsKomonsakiUnlimited")) = "1"
        End Function

        ''' <summary>Sends the office's client link kind to the online service.</summary>
        Public Sub SetJimushoRenkeiKbn(ByVal ctx As UserContextData, ByVal renkeiKbn As Integer)
            CallService(ctx, "SetJimushoRenkeiKbn", "RenkeiKbn", renkeiKbn.ToString())
        End Sub

        ''' <summary>The version of the filing forms on the server.</summary>
        Public Function GetServerFormUpdate(ByVal ctx As UserContextData) As String
            Return FirstValue(CallService(ctx, "GetFormUpdate"))
        End Function

        ''' <summary>Where the filing-form update files are fetched from: [DorveraServiceUrl]/Todokede/ when
        ''' the online service is set, otherwise the folder [ePAPFolder]Todokede\.</summary>
        Public ReadOnly Property GettodokedeFormUpdateFolder As String
            Get
                If Setting("DorveraServiceUrl") <> "" Then Return Setting("DorveraServiceUrl") & "/Todokede/"
                Dim folder As String = Path.Combine(RegUtil.GetSettingString("ePAPFolder", "SystemInfo"), "Todokede")
                Directory.CreateDirectory(folder)
                Return folder & Path.DirectorySeparatorChar
            End Get
        End Property
#End Region

    End Class

End Namespace
