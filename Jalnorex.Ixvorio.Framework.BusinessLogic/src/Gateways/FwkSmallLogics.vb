Imports Jalnorex.Ixvorio.Framework.Data

Namespace BusinessLogic

    ''' <summary>The office's folders: writes a column of M_CmmJimushoInfo (e.g. ExportFolderPath).</summary>
    Partial Public Class FwkFolderSettingLogic

        Public Sub SetFolderPath(ByVal user As UserContextData, ByVal folderKey As String, ByVal folderPath As String)
            Call New FwkGatewayDac().Execute("UPDATE M_CmmJimushoInfo SET [" & folderKey & "] = @Path, LastUpdateUserID = @UserID, LastUpdateTime = GETDATE() WHERE JimushoID = @JimushoID",
                                             "@Path", folderPath, "@UserID", user.User.UserID, "@JimushoID", user.JimushoID)
        End Sub

    End Class

    Partial Public Class DataListLogic

        ''' <summary>
        ''' The data list entries that fit the filter: a field left Nothing (NendoKbn -1) matches
        ''' anything, any other value must be equal.
        ''' </summary>
        Public Function GetDataListDatas(ByVal user As UserContextData, ByVal filter As DataListResultData.DataListData) As DataListResultData
            Dim all As DataListResultData = New DataAccess.DataListDac().GetDataList(filter.SubSystemID, Nothing, Nothing)
            all.DataListDatas = all.DataListDatas.Where(
                Function(d) Fits(filter.TableName, d.TableName) AndAlso Fits(filter.TableAttribute, d.TableAttribute) AndAlso
                            Fits(filter.SubSystemID, d.SubSystemID) AndAlso (filter.NendoKbn = -1 OrElse filter.NendoKbn = d.NendoKbn) AndAlso
                            Fits(filter.Option2, d.Option2) AndAlso Fits(filter.Option3, d.Option3) AndAlso
                            Fits(filter.Option4, d.Option4) AndAlso Fits(filter.Option5, d.Option5)).ToArray()
            ' No table fits: Nothing, which the callers test for.
            If all.DataListDatas.Length = 0 Then all.DataListDatas = Nothing
            Return all
        End Function

        Private Shared Function Fits(ByVal wanted As String, ByVal value As String) As Boolean
            Return wanted Is Nothing OrElse String.Equals(wanted.Trim(), If(value, "").Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

    ''' <summary>
    ''' Data taken out to a mobile machine. This program registers no mobile machines or users, so
    ''' no user is a mobile user and no client is checked out.
    ''' </summary>
    Public Class FwkMobileControlLogic
        Inherits BusinessLogicBase

        Public Function IsMobileUser(ByVal user As UserContextData, ByVal jimushoID As String, ByVal userID As String) As Boolean
            Return False
        End Function

        Public Function IsCheckOut(ByVal user As UserContextData, ByVal komonsakiID As String) As Boolean
            Return False
        End Function

        Public Function IsTounenOnly(ByVal user As UserContextData, ByVal komonsakiID As String) As Boolean
            Return False
        End Function

    End Class

    ''' <summary>The fixed guide texts of forms (M_FwkFixGuide).</summary>
    Public Class FwkFixGuideLogic
        Inherits BusinessLogicBase

        ''' <summary>The guides of the form (GetGuideinfo(formID) gives "" when it has none).</summary>
        Public Function GetGuideData(ByVal user As UserContextData, ByVal formID As String) As FixGuideData
            Dim result As New FixGuideData
            Dim ds As DataSet = New FwkGatewayDac().Query("SELECT FormID, GuideText FROM M_FwkFixGuide WHERE FormID = @FormID", "@FormID", formID)
            For Each r As DataRow In ds.Tables(0).Rows
                result.SetGuideinfo(CStr(r("FormID")).Trim(), FwkGatewayDac.Text(r, "GuideText"))
            Next
            Return result
        End Function

    End Class

    ''' <summary>Sign-ins of the office's terminals (T_FwkLoginUser).</summary>
    Public Class FwkLoginLogic
        Inherits BusinessLogicBase

        ''' <summary>Removes the sign-in of the terminal (its TerminalGuid).</summary>
        Public Sub DeleteLoginUser(ByVal user As UserContextData, ByVal terminalGuid As String)
            Call New FwkGatewayDac().Execute("DELETE FROM T_FwkLoginUser WHERE JimushoID = @JimushoID AND TerminalGuid = @TerminalGuid",
                                             "@JimushoID", user.JimushoID, "@TerminalGuid", terminalGuid)
        End Sub

        ''' <summary>Whether the server is setting up the update service: no update service is part of this program.</summary>
        Public Function GetDwldSetupFlg(ByVal user As UserContextData) As Boolean
            Return False
        End Function

    End Class

    ''' <summary>Locks (T_FwkExclusion).</summary>
    Public Class FwkExclusionLogic
        Inherits BusinessLogicBase

        ''' <summary>Releases every lock of the context's user in the office.</summary>
        Public Sub ClearMyExclusion(ByVal user As UserContextData)
            Call New FwkGatewayDac().Execute("DELETE FROM T_FwkExclusion WHERE JimushoID = @JimushoID AND UserID = @UserID",
                                             "@JimushoID", user.JimushoID, "@UserID", user.User.UserID)
        End Sub

    End Class

    ''' <summary>
    ''' Licence file import. A licence file is taken only when it can be verified, and this program
    ''' ships no key to verify one: nothing is registered and the count of registered rows is 0.
    ''' </summary>
    Public Class FwkLicenseLogic
        Inherits BusinessLogicBase

        Public Function myLicenseUpdate(ByVal user As UserContextData, ByVal licence As DataSet, ByVal csvResult As Boolean) As Integer
            Return 0
        End Function

    End Class

End Namespace
