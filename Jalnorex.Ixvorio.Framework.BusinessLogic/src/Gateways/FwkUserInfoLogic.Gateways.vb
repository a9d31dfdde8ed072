Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

Namespace BusinessLogic

    ''' <summary>The user members the screens reach through FwkUserInfoLogicGW.</summary>
    Partial Public Class FwkUserInfoLogic

        ''' <summary>The user's ID and name; Code 1 when the office has no such user.</summary>
        Public Function GetUserInfo(ByVal user As UserContextData, ByVal userID As String) As UserInfoResultData
            ' The lookup runs inside the context's office only, so the same user ID in another
            ' office is not found; the other three arguments are passed as they stand.
            Dim ds As DataSet = New UserInfoDac().GetUserInfo(user.JimushoID, userID, Nothing, Nothing, 0)
            ' A Nothing set gives Code 1 with the requested ID echoed back and an empty name, so
            ' callers always get an object and must test Code rather than test for Nothing.
            If ds Is Nothing Then Return New UserInfoResultData With {.Code = 1, .UserID = userID, .UserName = ""}
            ' Otherwise the first row of the first table becomes the result; ToResult does not set
            ' Code.
            Return ToResult(ds.Tables(0).Rows(0))
        End Function

        ''' <summary>Every user of the office, in sort order.</summary>
        Public Function GetUserInfoList(ByVal user As UserContextData) As UserInfoResultData()
            ' Ties on SortNumber are broken by UserID, so users sharing a sort number keep a fixed
            ' order from call to call.
            Dim ds As DataSet = New FwkGatewayDac().Query("SELECT UserID, UserName FROM M_FwkUser WHERE JimushoID = @JimushoID ORDER BY SortNumber, UserID",
                                                         "@JimushoID", user.JimushoID)
            ' An office with no users gives an empty array, not Nothing.
            Return ds.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) ToResult(r)).ToArray()
        End Function

        ''' <summary>
        ''' Both lookups share this mapping, so a single user and the list carry the ID trimmed the
        ''' same way.
        ''' </summary>
        Private Shared Function ToResult(ByVal r As DataRow) As UserInfoResultData
            Return New UserInfoResultData With {.UserID = CStr(r("UserID")).Trim(), .UserName = FwkGatewayDac.Text(r, "UserName")}
        End Function

        ''' <summary>Whether the user shows the supply-order button.</summary>
        Public Function GetDisplaySupplyOrderButton(ByVal user As UserContextData) As Boolean
            Dim row As DataRow = New FwkGatewayDac().UserSetting(user.JimushoID, user.User.UserID)
            ' With no settings row for the user, the button is hidden.
            Return row IsNot Nothing AndAlso CBool(row("SupplyOrderDisplayFlg"))
        End Function

        ''' <summary>Table SupplyOrder with one row: SupplyOrderID, SupplyOrderPassword (as stored, encrypted by the screen); none when never set.</summary>
        Public Function GetSupplyOrderInfo(ByVal user As UserContextData) As DataSet
            Dim ds As DataSet = New FwkGatewayDac().Query("SELECT SupplyOrderID, SupplyOrderPassword FROM M_FwkUserServiceSetting WHERE JimushoID = @JimushoID AND UserID = @UserID",
                                                         "@JimushoID", user.JimushoID, "@UserID", user.User.UserID)
            ' Renamed so callers reach the result as Tables("SupplyOrder"); the table has no rows
            ' when the user has no settings row.
            ds.Tables(0).TableName = "SupplyOrder"
            Return ds
        End Function

        Public Sub SetSupplyOrderInfo(ByVal user As UserContextData, ByVal displayFlg As Boolean, ByVal supplyOrderID As String, ByVal supplyOrderPassword As String)
            ' The array is the key (office and user) as column/value pairs, and the remaining
            ' arguments alternate column name and value; this is the same table GetSupplyOrderInfo
            ' reads.
            Call New FwkGatewayDac().Upsert("M_FwkUserServiceSetting", {"JimushoID", user.JimushoID, "UserID", user.User.UserID},
                                            "SupplyOrderDisplayFlg", displayFlg, "SupplyOrderID", supplyOrderID, "SupplyOrderPassword", supplyOrderPassword,
                                            "LastUpdateUserID", user.User.UserID)
        End Sub

        ''' <summary>"1": print items are set per user; "0" (also when never set): per office.</summary>
        Public Function GetPrintItemSettingKbn(ByVal user As UserContextData) As String
            Dim kbn As String = FwkGatewayDac.Text(New FwkGatewayDac().UserSetting(user.JimushoID, user.User.UserID), "PrintItemSettingKbn")
            ' Anything but exactly "1" reads as "0": Nothing, "", "2" and "1 " with a trailing
            ' space all give "0".
            Return If(kbn = "1", "1", "0")
        End Function

        Public Sub SetPrintItemSettingKbn(ByVal user As UserContextData, ByVal kbn As String)
            ' kbn is written as given; only GetPrintItemSettingKbn narrows it to "1" or "0".
            Call New FwkGatewayDac().Upsert("M_FwkUserServiceSetting", {"JimushoID", user.JimushoID, "UserID", user.User.UserID},
                                            "PrintItemSettingKbn", kbn, "LastUpdateUserID", user.User.UserID)
        End Sub

    End Class

End Namespace
