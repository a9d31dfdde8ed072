Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

Namespace UI

    ''' <summary>My Number function licence and permission of a user (as FwkConst.LicenceFuncPermissionKbn).</summary>
    Public Enum MyNumberAccessEnum
        NoLicence = 0
        NoPermission = 1
        Permitted = 2
    End Enum

    ''' <summary>Licence state of a function, as the menus compare it (as FwkConst.LicenceFuncPermissionKbn).</summary>
    Public Enum CHECK_LICENCE
        Illegal = 0
        PAPProNoExpan = 1
        Legal = 2
    End Enum

    ''' <summary>Corporate (0) or individual (1) client, UserContextData.Komonsaki.Kubun.</summary>
    Public Enum KomonsakiKbn
        Houjin = 0
        Kojin = 1
    End Enum

    ''' <summary>Corporate (0) or individual (1) client.</summary>
    Public Enum KomonsakiKubunType
        Houjin = 0
        Kojin = 1
    End Enum

    ''' <summary>
    ''' What the signed-in user may do: the edition's mode (cloud, client connections managed: the
    ''' settings SystemInfo\CloudKbn and SystemInfo\RemoteKbn, "1" = on), the permissions
    ''' (M_FwkUser flags, T_FwkSubSystemPermission, T_FwkFuncPermission) and the licences the
    ''' database holds (M_FwkSystemControl ToKigen/LicenseCount, M_CmmOptionLicenceInfo). The
    ''' common part "Cmm" needs no licence; any other subsystem needs a licence row whose end
    ''' date has not passed, so a database without licence rows refuses them.
    ''' </summary>
    Public Class AccessController

        ''' <summary>The subsystem that needs no licence.</summary>
        Private Const CommonSubSystemID As String = "Cmm"
        ''' <summary>The function ID of My Number (M_FwkFuncList) and its subsystem.</summary>
        Private Const MyNumberFuncID As String = "MyNumber"
        Private Const MyNumberSubSystemID As String = "Nmb"
        ''' <summary>The option licence of the 10-client edition, and the clients it allows (its messages refuse a twelfth).</summary>
        Private Const GenteiOptionID As String = "Gentei10"
        Private Const GenteiKomonsakiCount As Integer = 11

        Private Shared ReadOnly s_Instance As New AccessController()
        Private m_LoginContext As UserContextData

        Public Shared ReadOnly Property Instance As AccessController
            Get
                Return s_Instance
            End Get
        End Property

        Private Sub New()
        End Sub

        ''' <summary>Called by the start with the signed-in context.</summary>
        Public Sub Initialize(ByVal ctx As UserContextData)
            m_LoginContext = ctx
        End Sub

#Region "Mode"
        Public Function isCloud(Optional ByVal ctx As UserContextData = Nothing) As Boolean
            Return RegUtil.GetSettingString("CloudKbn", "SystemInfo") = "1"
        End Function

        Public Function isRemote(Optional ByVal ctx As UserContextData = Nothing) As Boolean
            Return SystemInformation.TerminalServerSession
        End Function

        ''' <summary>"1" where the office manages its client connections (the setting SystemInfo\RemoteKbn is "1"), "0" otherwise.</summary>
        Public Function GetRemoteKbn(ByVal ctx As UserContextData) As String
            Return If(RegUtil.GetSettingString("RemoteKbn", "SystemInfo") = "1", "1", "0")
        End Function

        ''' <summary>The premium cloud contract (none without a cloud licence).</summary>
        Public ReadOnly Property getIsPremium As Boolean
            Get
                Return isCloud() AndAlso HasLicence(m_LoginContext, "Prm")
            End Get
        End Property

        Public ReadOnly Property IsCloudFreeLicence As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>True when the bulk copy tool (bcp) is on the path or in the program folder.</summary>
        Public ReadOnly Property BCPExists As Boolean
            Get
                Dim folders As New List(Of String) From {PathInfo.GetProgramFolder()}
                folders.AddRange(If(Environment.GetEnvironmentVariable("PATH"), "").Split(IO.Path.PathSeparator))
                Return folders.Any(Function(f) IO.File.Exists(IO.Path.Combine(f, "bcp")) OrElse IO.File.Exists(IO.Path.Combine(f, "bcp.exe")))
            End Get
        End Property

        ''' <summary>The menus of the client users: every menu is there for the office's users.</summary>
        Public ReadOnly Property UseHojinMenu As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property UseKojinMenu As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property UseNenmatsuMenu As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property UseSozokuMenu As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>The connection string of the database kind (settings Pap05DB).</summary>
        Public Function GetConnectionString(ByVal ctx As UserContextData, ByVal dbType As FwkConst.DataBaseType) As String
            Return ServerConfiguration.Instance.ConnectionString("Pap05DB")
        End Function
#End Region

#Region "Users and permissions"
        Private Shared Function UserRow(ByVal ctx As UserContextData, ByVal userID As String) As DataRow
            Return New UIDac().SelectUser(ctx.JimushoID, userID)
        End Function

        Private Shared Function Flag(ByVal row As DataRow, ByVal column As String) As Boolean
            Return row IsNot Nothing AndAlso NullReplace.NBool(row(column))
        End Function

        ''' <summary>True for a user with the administrator flag.</summary>
        Public Function HasManagementPermission(ByVal ctx As UserContextData, ByVal userID As String) As Boolean
            Return Flag(UserRow(ctx, userID), "AdminiPermission")
        End Function

        ''' <summary>True when the signed-in user is an administrator.</summary>
        Public Function IsAdminGroup(ByVal ctx As UserContextData) As Boolean
            Return HasManagementPermission(ctx, ctx.User.UserID)
        End Function

        ''' <summary>True for a user of a client (not of the office).</summary>
        Public Function IsKomonsakiUser(ByVal ctx As UserContextData, ByVal userID As String) As Boolean
            Return Flag(UserRow(ctx, userID), "KomonsakiUserKbn")
        End Function

        ''' <summary>
        ''' Whether info.UserID (the context's user when empty) may use info.SubSystemID: the user
        ''' needs its subsystem permission and the subsystem a licence. Valid and InvalidReason say it.
        ''' </summary>
        Public Function HasPermission(ByVal ctx As UserContextData, ByVal info As AccessControllerInfoData) As AccessControllerInfoData
            Dim userID As String = If(String.IsNullOrEmpty(info.UserID), ctx.User.UserID, info.UserID)
            Dim subSystemID As String = If(String.IsNullOrEmpty(info.SubSystemID), ctx.SubSystemID, info.SubSystemID)
            info.Valid = False
            If Not HasLicence(ctx, subSystemID) Then
                info.InvalidReason = "ライセンスがありません。"
            ElseIf Not New UIDac().HasSubSystemPermission(ctx.JimushoID, userID, subSystemID) Then
                info.InvalidReason = "使用権限がありません。"
            Else
                info.Valid = True
                info.InvalidReason = ""
            End If
            Return info
        End Function

        Public Function HasPermissionCloud(ByVal ctx As UserContextData, ByVal subSystemID As String) As Boolean
            Return HasPermission(ctx, New AccessControllerInfoData With {.SubSystemID = subSystemID}).Valid
        End Function

        ''' <summary>My Number: no licence (0), licence but no permission (1), or both (2).</summary>
        Public Function HasMyNumberLicenceFuncPermission(ByVal ctx As UserContextData, ByVal userID As String) As FwkConst.LicenceFuncPermissionKbn
            If Not HasLicence(ctx, MyNumberSubSystemID) Then Return FwkConst.LicenceFuncPermissionKbn.NONE
            Dim user As DataRow = UserRow(ctx, userID)
            If Flag(user, "FuncPermissionFlg") OrElse New UIDac().HasFuncPermission(ctx.JimushoID, userID, MyNumberFuncID) Then
                Return FwkConst.LicenceFuncPermissionKbn.Permitted
            End If
            Return FwkConst.LicenceFuncPermissionKbn.Use_Not
        End Function

        ''' <summary>Marks the signed-in user as signed out (its T_FwkLoginUser row goes).</summary>
        Public Sub SetLogOffInfo(ByVal ctx As UserContextData)
            Call New UIDac().DeleteLoginUser(ctx.JimushoID, ctx.User.UserID, LoginController.Instance.TerminalGuid)
        End Sub
#End Region

#Region "Licences"
        Private Shared Function SystemRow(ByVal ctx As UserContextData, ByVal subSystemID As String) As DataRow
            Return New UIDac().SelectSystemControl(ctx.JimushoID).Select().FirstOrDefault(
                Function(r) String.Equals(Convert.ToString(r("SubSystemID")), subSystemID, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>True when the subsystem is in the office's subsystem list.</summary>
        Public Function IsSubSystemInstall(ByVal ctx As UserContextData, ByVal subSystemID As String) As Boolean
            Return SystemRow(ctx, subSystemID) IsNot Nothing
        End Function

        ''' <summary>True when any of the subsystems is installed.</summary>
        Public Function IsSubSystemInstallMulti(ByVal ctx As UserContextData, ByVal subSystemIDs As List(Of String)) As Boolean
            Return subSystemIDs.Any(Function(id) IsSubSystemInstall(ctx, id))
        End Function

        ''' <summary>True for "Cmm", and for a subsystem whose licence end date has not passed.</summary>
        Public Function HasLicence(ByVal ctx As UserContextData, ByVal subSystemID As String) As Boolean
            If String.Equals(subSystemID, CommonSubSystemID, StringComparison.OrdinalIgnoreCase) Then Return True
            If ctx Is Nothing Then Return False
            Dim row As DataRow = SystemRow(ctx, subSystemID)
            Return row IsNot Nothing AndAlso Not IsDBNull(row("ToKigen")) AndAlso CDate(row("ToKigen")).Date >= Date.Today
        End Function

        ''' <summary>True when the subsystem may be used for the client (it needs its licence).</summary>
        Public Function UseSubSystem(ByVal ctx As UserContextData, ByVal naibuID As Integer, ByVal subSystemID As String) As Boolean
            Return HasLicence(ctx, subSystemID)
        End Function

        ''' <summary>The option licence of a subsystem (M_CmmOptionLicenceInfo).</summary>
        Public Function HasOptionLicence(ByVal ctx As UserContextData, ByVal subSystemID As String, ByVal optionID As String) As OptionLicenceData
            Dim result As New OptionLicenceData With {.LicenceState = FwkConst.OptionLicenceKbn.Not_Used}
            Dim toKigen As Object = New OfficeSettingDac().GetOptionLicenceToKigen(ctx.JimushoID, subSystemID, optionID)
            If toKigen Is Nothing OrElse IsDBNull(toKigen) Then Return result
            result.ToKigen = CDate(toKigen)
            result.LicenceState = If(result.ToKigen.Date >= Date.Today, FwkConst.OptionLicenceKbn.Valid_Licence, FwkConst.OptionLicenceKbn.Misalemnt_Licence)
            Return result
        End Function

        ''' <summary>A finance option: HasOptionLicense 1 when the office's M_ZaiSystemInfo column is set.</summary>
        Public Class ZaiOptionLicenseInfo
            Public Property HasOptionLicense As Integer
        End Class

        Public Function GetZaiOptionLicenseInfo(ByVal ctx As UserContextData, ByVal optionID As String) As ZaiOptionLicenseInfo
            Dim v As Object = New OfficeSettingDac().GetOfficeColumn("M_ZaiSystemInfo", optionID, ctx.JimushoID)
            Return New ZaiOptionLicenseInfo With {.HasOptionLicense = If(v Is Nothing OrElse IsDBNull(v) OrElse Not CBool(v), 0, 1)}
        End Function

        ''' <summary>The finance system of the office: Zaimu when the finance subsystem is licensed, else none.</summary>
        Public Function isZaimu(ByVal ctx As UserContextData) As FwkConst.ZaiSystemKbn
            Return If(HasLicence(ctx, "Zai"), FwkConst.ZaiSystemKbn.Zaimu, FwkConst.ZaiSystemKbn.ZaiSystemKbnNone)
        End Function

        ''' <summary>Payroll link of the office: 0 (not linked) unless the payroll subsystem is licensed.</summary>
        Public Function CheckNkyuyoSet(ByVal ctx As UserContextData) As FwkConst.NkyuyoSetKbn
            Return If(HasLicence(ctx, "Nky"), FwkConst.NkyuyoSetKbn.NkyuyoSet, CType(0, FwkConst.NkyuyoSetKbn))
        End Function

        ''' <summary>The client licence: the count and end date of the common part's row.</summary>
        Public Function GetKomonsakiLicense(ByVal ctx As UserContextData) As KomonsakiLicenseData
            Dim row As DataRow = SystemRow(ctx, CommonSubSystemID)
            Dim data As New KomonsakiLicenseData
            If row IsNot Nothing Then
                data.KomonsakiLicense = NullReplace.NInt(row("LicenseCount"))
                If Not IsDBNull(row("ToKigen")) Then data.KomonsakiToKigen = CDate(row("ToKigen"))
            End If
            Return data
        End Function

        ''' <summary>True while the client licence has not ended (False without one).</summary>
        Public Function CheckKomonsakiKigen(ByVal ctx As UserContextData) As Boolean
            Dim data As KomonsakiLicenseData = GetKomonsakiLicense(ctx)
            Return data.KomonsakiToKigen <> Date.MinValue AndAlso data.KomonsakiToKigen.Date >= Date.Today
        End Function

        ''' <summary>
        ''' Whether the office has as many clients as its client licence allows (isMax) or more (isOver);
        ''' LowCostKomonsakiCount is that licence's count, which the menus show as the low-cost limit.
        ''' </summary>
        Public Function CheckRestriction(ByVal ctx As UserContextData) As RestrictionResultData
            Return Restriction(ctx, GetKomonsakiLicense(ctx).KomonsakiLicense)
        End Function

        ''' <summary>
        ''' The limit of the 10-client edition, the common part's option licence GenteiOptionID
        ''' (M_CmmOptionLicenceInfo, read by HasOptionLicence). While it is valid, LowCostFlg is set (its
        ''' limit stands in place of the client licence's) and isMax/isOver compare the clients with
        ''' GenteiKomonsakiCount. Without it, or once it has ended, the result is empty and the client
        ''' licence (CheckRestriction) limits.
        ''' </summary>
        Public Function CheckRestrictionByOptionLisence(ByVal ctx As UserContextData) As RestrictionResultData
            If HasOptionLicence(ctx, CommonSubSystemID, GenteiOptionID).LicenceState <> FwkConst.OptionLicenceKbn.Valid_Licence Then
                Return New RestrictionResultData()
            End If
            Dim result As RestrictionResultData = Restriction(ctx, GenteiKomonsakiCount)
            result.LowCostFlg = True
            Return result
        End Function

        Private Shared Function Restriction(ByVal ctx As UserContextData, ByVal limit As Integer) As RestrictionResultData
            Dim count As Integer = New UIDac().CountKomonsaki(ctx.JimushoID)
            Return New RestrictionResultData With {.isMax = count >= limit, .isOver = count > limit, .LowCostKomonsakiCount = limit}
        End Function

        ''' <summary>
        ''' The subsystem licences that end within 30 days (Status 2) or ended within a month (Status 3), in
        ''' LimitDateList as frmCmmLisenceLimit reads it: SubSystemName, the row's state (0 ends
        ''' within 30 days, -1 has ended) and ToKigen; Status 0 when none.
        ''' </summary>
        Public Function CheckSubsystemLisenceLimit(ByVal ctx As UserContextData) As SubSystemLisenceLimitData
            Dim list As DataTable = New UIDac().SelectSystemControl(ctx.JimushoID)
            Dim result As New SubSystemLisenceLimitData With {.LimitDateList = New DataTable()}
            result.LimitDateList.Columns.Add("SubSystemName", GetType(String))
            result.LimitDateList.Columns.Add("LimitKbn", GetType(Integer))
            result.LimitDateList.Columns.Add("ToKigen", GetType(Date))
            For Each row As DataRow In list.Rows
                If IsDBNull(row("ToKigen")) Then Continue For
                Dim status As Integer = LimitStatus(CDate(row("ToKigen")))
                If status = 0 Then Continue For
                result.LimitDateList.Rows.Add(row("SubSystemName"), If(status = 2, 0, -1), row("ToKigen"))
                result.Status = Math.Max(result.Status, status)
            Next
            Return result
        End Function

        ''' <summary>The client licence's end: Status 2 within 30 days, 3 ended within a month, 0 otherwise or without one.</summary>
        Public Function CheckKomonsakiLisenceLimit(ByVal ctx As UserContextData) As KomonsakiLicenseLimitData
            Dim data As KomonsakiLicenseData = GetKomonsakiLicense(ctx)
            Dim result As New KomonsakiLicenseLimitData With {.ToKigen = data.KomonsakiToKigen}
            If data.KomonsakiToKigen <> Date.MinValue Then result.Status = LimitStatus(data.KomonsakiToKigen)
            Return result
        End Function

        ''' <summary>3 for a licence ended within the month the notices say they are shown, 2 within 30 days of its end, 0 otherwise.</summary>
        Private Shared Function LimitStatus(ByVal toKigen As Date) As Integer
            If toKigen.Date < Date.Today.AddMonths(-1) Then Return 0
            If toKigen.Date < Date.Today Then Return 3
            If toKigen.Date <= Date.Today.AddDays(30) Then Return 2
            Return 0
        End Function

        ''' <summary>The e-filing (DSS) licence tables of the office.</summary>
        Public Function GetDataSetForCheckDssLicenceByDS(ByVal ctx As UserContextData) As List(Of DataSet)
            Return New List(Of DataSet) From {New DssLicenceInfoDac().GetDssLicenceInfo(ctx.JimushoID, Nothing, Nothing)}
        End Function

        ''' <summary>The client-data download of the cloud edition (not in this edition).</summary>
        Public Function HasClientDownload(ByVal ctx As UserContextData) As Boolean
            Return False
        End Function

        ''' <summary>True when a download service address is set (SystemInfo\DownloadWebServiceURL).</summary>
        Public Function HasDownloadService() As Boolean
            Return Not String.IsNullOrEmpty(RegUtil.GetSettingString("DownloadWebServiceURL", "SystemInfo"))
        End Function

        ''' <summary>Whether the legacy network navigator is chosen (SystemInfo\NetNaviShowFlg).</summary>
        Public Function GetNetNaviShowFlg(ByVal ctx As UserContextData) As Boolean
            Return RegUtil.GetSettingString("NetNaviShowFlg", "SystemInfo") = "1"
        End Function

        ''' <summary>True for the client-side (company) edition: not this program.</summary>
        Public Function IsKomonsakiSystem(ByVal ctx As UserContextData) As Boolean
            Return False
        End Function
#End Region

    End Class

End Namespace
