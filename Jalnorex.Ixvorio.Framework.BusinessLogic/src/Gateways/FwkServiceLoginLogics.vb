Imports Jalnorex.Ixvorio.Framework.Data

Namespace BusinessLogic

    ''' <summary>
    ''' The online custody service (Dorvera): the user's sign-in (M_FwkUserServiceSetting), the
    ''' office's client link (M_FwkDorveraJimushoInfo) and each client's link state (T_FwkKomonsakiRenkei).
    ''' </summary>
    Public Class FwkDorveraLogic
        Inherits BusinessLogicBase

        ''' <summary>
        ''' Combines the user's own sign-in (their M_FwkUserServiceSetting row) with the office-wide
        ''' client-link setting, so one DorveraLoginData carries both.
        ''' </summary>
        Public Function GetLoginSetting(ByVal user As UserContextData, ByVal userID As String) As DorveraLoginData
            Dim dac As New FwkGatewayDac
            Dim row As DataRow = dac.UserSetting(user.JimushoID, userID)
            ' GetSystemInfo always returns a row, padded with NULLs when the office has none, so
            ' Rows(0) never runs past the table.
            Dim office As DataRow = GetSystemInfo(user).Tables(0).Rows(0)
            ' With no user row, membership is NotMember and the user ID and password are "". A
            ' NULL KomonsakiRenkeiKbn becomes 0, and NULL office texts become "".
            Return New DorveraLoginData With {
                .DorveraMemberSetting = If(row Is Nothing, FwkConst.DorveraMember.NotMember, CType(CInt(row("DorveraMemberSetting")), FwkConst.DorveraMember)),
                .DorveraUserID = FwkGatewayDac.Text(row, "DorveraUserID"),
                .DorveraPassword = FwkGatewayDac.Text(row, "DorveraPassword"),
                .KomonsakiRenkeiKbn = If(IsDBNull(office("KomonsakiRenkeiKbn")), 0, CInt(office("KomonsakiRenkeiKbn"))),
                .KomonsakiRenkeiID = FwkGatewayDac.Text(office, "KomonsakiRenkeiID"),
                .KomonsakiRenkeiPassword = FwkGatewayDac.Text(office, "KomonsakiRenkeiPassword")}
        End Function

        ''' <summary>
        ''' Writes only the user part of data; the office link fields are written by
        ''' SetJimushoRenkeiInfo. The UPDATE sets just these columns, so the Hiroba and freee
        ''' columns of the same row keep their values.
        ''' </summary>
        Public Sub SetLoginSetting(ByVal user As UserContextData, ByVal userID As String, ByVal data As DorveraLoginData)
            Call New FwkGatewayDac().Upsert("M_FwkUserServiceSetting", {"JimushoID", user.JimushoID, "UserID", userID},
                                            "DorveraMemberSetting", CInt(data.DorveraMemberSetting), "DorveraUserID", data.DorveraUserID,
                                            "DorveraPassword", data.DorveraPassword, "LastUpdateUserID", user.User.UserID)
        End Sub

        ''' <summary>The office's link setting: one row (KomonsakiRenkeiKbn, KomonsakiRenkeiID, KomonsakiRenkeiPassword), NULLs when never set.</summary>
        Public Function GetSystemInfo(ByVal user As UserContextData) As DataSet
            Dim ds As DataSet = New FwkGatewayDac().Query("SELECT KomonsakiRenkeiKbn, KomonsakiRenkeiID, KomonsakiRenkeiPassword FROM M_FwkDorveraJimushoInfo WHERE JimushoID = @JimushoID",
                                                         "@JimushoID", user.JimushoID)
            ds.Tables(0).TableName = "DorveraJimushoInfo"
            ' A placeholder of three NULLs that is never written back; it lets GetLoginSetting
            ' read Rows(0) without a count check.
            If ds.Tables(0).Rows.Count = 0 Then ds.Tables(0).Rows.Add(DBNull.Value, DBNull.Value, DBNull.Value)
            Return ds
        End Function

        ''' <summary>
        ''' Keyed by JimushoID alone, so this one link setting is shared by every user of the
        ''' office.
        ''' </summary>
        Public Sub SetJimushoRenkeiInfo(ByVal user As UserContextData, ByVal data As DorveraLoginData)
            Call New FwkGatewayDac().Upsert("M_FwkDorveraJimushoInfo", {"JimushoID", user.JimushoID},
                                            "KomonsakiRenkeiKbn", data.KomonsakiRenkeiKbn, "KomonsakiRenkeiID", data.KomonsakiRenkeiID,
                                            "KomonsakiRenkeiPassword", data.KomonsakiRenkeiPassword, "LastUpdateUserID", user.User.UserID)
        End Sub

        ''' <summary>The clients' link states: KomonsakiID, DorveraClientNo, KomonsakiRenkeiStatus, UpdateKbn, UpdateTime.</summary>
        Public Function GetKomonsakiRenkeiList(ByVal user As UserContextData) As DataSet
            Dim ds As DataSet = New FwkGatewayDac().Query("SELECT KomonsakiID, DorveraClientNo, KomonsakiRenkeiStatus, UpdateKbn, UpdateTime FROM T_FwkKomonsakiRenkei " &
                                                         "WHERE JimushoID = @JimushoID ORDER BY KomonsakiID", "@JimushoID", user.JimushoID)
            ds.Tables(0).TableName = "KomonsakiRenkei"
            Return ds
        End Function

        ''' <summary>
        ''' Rows are keyed by the jimushoID argument, not user.JimushoID; user only supplies
        ''' LastUpdateUserID. A Nothing or empty list writes nothing.
        ''' </summary>
        Public Sub SetKomonsakiRenkeiKbn(ByVal user As UserContextData, ByVal jimushoID As String, ByVal list As KomonsakiRenkeiData())
            If list Is Nothing Then Return
            Dim dac As New FwkGatewayDac
            For Each d As KomonsakiRenkeiData In list
                dac.Upsert("T_FwkKomonsakiRenkei", {"JimushoID", jimushoID, "KomonsakiID", d.KomonsakiID},
                           "DorveraClientNo", d.DorveraClientNo, "KomonsakiRenkeiStatus", CInt(d.KomonsakiRenkeiStatus),
                           "UpdateKbn", CInt(d.UpdateKbn), "LastUpdateUserID", user.User.UserID)
                ' Upsert stamps LastUpdateTime but never UpdateTime, so UpdateTime moves only when
                ' IsUpdateTime is set; otherwise it keeps its previous value. This runs after the
                ' Upsert, so the row already exists when it is stamped.
                If d.IsUpdateTime Then
                    dac.Execute("UPDATE T_FwkKomonsakiRenkei SET UpdateTime = GETDATE() WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID",
                                "@JimushoID", jimushoID, "@KomonsakiID", d.KomonsakiID)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Uses the jimushoID argument like SetKomonsakiRenkeiKbn. When there is no such row,
        ''' nothing happens.
        ''' </summary>
        Public Sub DeleteKomonsakiRenkeiKbn(ByVal user As UserContextData, ByVal jimushoID As String, ByVal komonsakiID As String)
            Call New FwkGatewayDac().Execute("DELETE FROM T_FwkKomonsakiRenkei WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID",
                                             "@JimushoID", jimushoID, "@KomonsakiID", komonsakiID)
        End Sub

        ''' <summary>Forgets the client's last update (kind and time) before its link is written again.</summary>
        Public Sub ClearJournal(ByVal user As UserContextData, ByVal komonsakiID As String)
            ' Keeps the row, its client number and link status; only the kind and time go to NULL.
            ' When the client has no row, nothing changes. Here the office is taken from
            ' user.JimushoID.
            Call New FwkGatewayDac().Execute("UPDATE T_FwkKomonsakiRenkei SET UpdateKbn = NULL, UpdateTime = NULL WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID",
                                             "@JimushoID", user.JimushoID, "@KomonsakiID", komonsakiID)
        End Sub

    End Class

    ''' <summary>The portal (Hiroba): the user's sign-in and client-box membership (M_FwkUserServiceSetting).</summary>
    Public Class FwkHirobaLogic
        Inherits BusinessLogicBase

        ''' <summary>
        ''' With no user row, membership is NotMember and the ID and password are "".
        ''' </summary>
        Public Function GetLoginSetting(ByVal user As UserContextData, ByVal userID As String) As HirobaLoginData
            Dim row As DataRow = New FwkGatewayDac().UserSetting(user.JimushoID, userID)
            Return New HirobaLoginData With {
                .HirobaMemberSetting = If(row Is Nothing, FwkConst.HirobaMember.NotMember, CType(CInt(row("HirobaMemberSetting")), FwkConst.HirobaMember)),
                .HirobaUserID = FwkGatewayDac.Text(row, "HirobaUserID"),
                .HirobaPassword = FwkGatewayDac.Text(row, "HirobaPassword")}
        End Function

        ''' <summary>
        ''' Writes only the Hiroba columns, leaving the row's Dorvera, freee and box-member values
        ''' as they are.
        ''' </summary>
        Public Sub SetLoginSetting(ByVal user As UserContextData, ByVal userID As String, ByVal data As HirobaLoginData)
            Call New FwkGatewayDac().Upsert("M_FwkUserServiceSetting", {"JimushoID", user.JimushoID, "UserID", userID},
                                            "HirobaMemberSetting", CInt(data.HirobaMemberSetting), "HirobaUserID", data.HirobaUserID,
                                            "HirobaPassword", data.HirobaPassword, "LastUpdateUserID", user.User.UserID)
        End Sub

        ''' <summary>
        ''' False when the user has no settings row.
        ''' </summary>
        Public Function GetKomonsakiBoxMember(ByVal user As UserContextData, ByVal userID As String) As Boolean
            Dim row As DataRow = New FwkGatewayDac().UserSetting(user.JimushoID, userID)
            Return row IsNot Nothing AndAlso CBool(row("KomonsakiBoxMember"))
        End Function

        ''' <summary>
        ''' Creates the user's settings row when it is missing, with only this flag,
        ''' LastUpdateUserID and LastUpdateTime set.
        ''' </summary>
        Public Sub SetKomonsakiBoxMember(ByVal user As UserContextData, ByVal userID As String, ByVal member As Boolean)
            Call New FwkGatewayDac().Upsert("M_FwkUserServiceSetting", {"JimushoID", user.JimushoID, "UserID", userID},
                                            "KomonsakiBoxMember", member, "LastUpdateUserID", user.User.UserID)
        End Sub

    End Class

    ''' <summary>The user's sign-in to the accounting web service (freee API), M_FwkUserServiceSetting.</summary>
    Public Class FwkFreeeLogic
        Inherits BusinessLogicBase

        ''' <summary>
        ''' Every field is "" when the user has no row or the column is NULL.
        ''' </summary>
        Public Function GetLoginSetting(ByVal user As UserContextData, ByVal userID As String) As FreeeLoginData
            Dim row As DataRow = New FwkGatewayDac().UserSetting(user.JimushoID, userID)
            Return New FreeeLoginData With {
                .FreeeMailAddress = FwkGatewayDac.Text(row, "FreeeMailAddress"),
                .FreeePassword = FwkGatewayDac.Text(row, "FreeePassword"),
                .FreeeAppID = FwkGatewayDac.Text(row, "FreeeAppID"),
                .FreeeSecret = FwkGatewayDac.Text(row, "FreeeSecret"),
                .FreeeRefreshToken = FwkGatewayDac.Text(row, "FreeeRefreshToken")}
        End Function

        ''' <summary>
        ''' A field left Nothing in data is stored as NULL, because FwkGatewayDac passes DBNull for
        ''' Nothing, and GetLoginSetting reads it back as "".
        ''' </summary>
        Public Sub SetLoginSetting(ByVal user As UserContextData, ByVal userID As String, ByVal data As FreeeLoginData)
            Call New FwkGatewayDac().Upsert("M_FwkUserServiceSetting", {"JimushoID", user.JimushoID, "UserID", userID},
                                            "FreeeMailAddress", data.FreeeMailAddress, "FreeePassword", data.FreeePassword,
                                            "FreeeAppID", data.FreeeAppID, "FreeeSecret", data.FreeeSecret,
                                            "FreeeRefreshToken", data.FreeeRefreshToken, "LastUpdateUserID", user.User.UserID)
        End Sub

    End Class

End Namespace
