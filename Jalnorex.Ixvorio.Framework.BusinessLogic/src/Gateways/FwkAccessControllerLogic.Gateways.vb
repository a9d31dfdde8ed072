Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

Namespace BusinessLogic

    ''' <summary>The licence, permission and password members the screens reach through FwkAccessControllerLogicGW.</summary>
    Partial Public Class FwkAccessControllerLogic

        ''' <summary>The cloud edition's check of missing permissions: this desktop edition has none to report.</summary>
        Public Function CheckPermissionNotEnough(ByVal user As UserContextData) As Boolean
            Return False
        End Function

        ''' <summary>"1" where the office manages its client connections (the setting SystemInfo\RemoteKbn is "1"), else "0".</summary>
        Public Function GetRemoteKbn(ByVal user As UserContextData) As String
            Return If(Library.RegUtil.GetSettingString("RemoteKbn", "SystemInfo") = "1", "1", "0")
        End Function

        ''' <summary>The subsystem's licence count and end date (M_FwkSystemControl); Code 1 when the office has no row.</summary>
        Public Function GetSystemInfo(ByVal user As UserContextData, ByVal subSystemID As String) As SystemInfoResultData
            Dim result As New SystemInfoResultData With {.Code = 1}
            Dim ds As DataSet = New FwkGatewayDac().Query("SELECT LicenseCount, ToKigen FROM M_FwkSystemControl WHERE JimushoID = @JimushoID AND SubSystemID = @SubSystemID",
                                                         "@JimushoID", user.JimushoID, "@SubSystemID", subSystemID)
            If ds.Tables(0).Rows.Count = 0 Then Return result
            Dim r As DataRow = ds.Tables(0).Rows(0)
            result.Code = 0
            result.LicenseCount = If(IsDBNull(r("LicenseCount")), 0, CInt(r("LicenseCount")))
            If Not IsDBNull(r("ToKigen")) Then result.ToKigen = CDate(r("ToKigen"))
            Return result
        End Function

        ''' <summary>Installed means licensed: the office's row holds a licence count and an end date not passed.</summary>
        Public Function IsSubSystemInstall(ByVal user As UserContextData, ByVal subSystemID As String) As Boolean
            Dim info As SystemInfoResultData = GetSystemInfo(user, subSystemID)
            Return info.Code = 0 AndAlso info.LicenseCount > 0 AndAlso info.ToKigen.Date >= Date.Today
        End Function

        ''' <summary>Whether the user may see the client of the client-year: all-clients flag, or a row of T_FwkKomonsakiPermission.</summary>
        Public Function HasKomonsakiPermission(ByVal user As UserContextData, ByVal userID As String, ByVal naibuID As Integer) As Boolean
            If New UserInfoDac().HasAllKomonsakiPermission(user.JimushoID, userID, Nothing, Nothing, 0) Then Return True
            Dim n As Object = New FwkGatewayDac().Scalar(
                "SELECT COUNT(*) FROM T_FwkKomonsakiPermission p INNER JOIN M_CmmKomonsakiInfo k ON k.JimushoID = p.JimushoID AND k.KomonsakiID = p.KomonsakiID " &
                "WHERE p.JimushoID = @JimushoID AND p.UserID = @UserID AND k.NaibuID = @NaibuID",
                "@JimushoID", user.JimushoID, "@UserID", userID, "@NaibuID", naibuID)
            Return n IsNot Nothing AndAlso CInt(n) > 0
        End Function

        ''' <summary>The user's choice of the update navigator (M_FwkUserServiceSetting.NetNaviShowFlg).</summary>
        Public Sub SetNetNaviShowFlg(ByVal user As UserContextData, ByVal showFlg As Boolean)
            Call New FwkGatewayDac().Upsert("M_FwkUserServiceSetting", {"JimushoID", user.JimushoID, "UserID", user.User.UserID},
                                       "NetNaviShowFlg", showFlg, "LastUpdateUserID", user.User.UserID)
        End Sub

        ''' <summary>The password of the client's subsystem data (table SubSystemPassword: Password, LastUpdateUserName, LastUpdateTime).</summary>
        Public Function GetSubSystemPassword(ByVal user As UserContextData, ByVal komonsakiID As String, ByVal subSystemID As String) As DataSet
            Dim ds As DataSet = New FwkGatewayDac().Query("SELECT Password, LastUpdateUserID, LastUpdateUserName, LastUpdateTime FROM T_FwkSubSystemPassword " &
                                                         "WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID AND SubSystemID = @SubSystemID",
                                                         "@JimushoID", user.JimushoID, "@KomonsakiID", komonsakiID, "@SubSystemID", subSystemID)
            ds.Tables(0).TableName = "SubSystemPassword"
            Return ds
        End Function

        Public Sub UpdSubSystemPassword(ByVal user As UserContextData, ByVal komonsakiID As String, ByVal subSystemID As String, ByVal password As String, ByVal userID As String, ByVal userName As String)
            Call New FwkGatewayDac().Upsert("T_FwkSubSystemPassword", {"JimushoID", user.JimushoID, "KomonsakiID", komonsakiID, "SubSystemID", subSystemID},
                                       "Password", password, "LastUpdateUserID", userID, "LastUpdateUserName", userName)
        End Sub

    End Class

End Namespace
