Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI.ServiceGateway

    ''' <summary>The office's folders (FwkFolderSettingLogic).</summary>
    Public Class FwkFolderSettingLogicGW
        Inherits ServiceGatewayBase

        Public Function GetFolderPath(ByVal userContext As UserContextData, ByVal folderKey As String) As String
            ' CStr leaves a Nothing reply as Nothing rather than "". String.IsNullOrEmpty and VB's
            ' = operator both treat the two alike, but String.Equals does not.
            Return CStr(Me.Invoke(userContext, "GetFolderPath", folderKey))
        End Function

        Public Sub SetFolderPath(ByVal userContext As UserContextData, ByVal folderKey As String, ByVal folderPath As String)
            ' folderKey then folderPath are passed, and nothing here checks that the path exists.
            Me.Invoke(userContext, "SetFolderPath", folderKey, folderPath)
        End Sub

    End Class

    ''' <summary>Fixed guide texts of forms (FwkFixGuideLogic).</summary>
    Public Class FwkFixGuideLogicGW
        Inherits ServiceGatewayBase

        Public Function GetGuideData(ByVal userContext As UserContextData, ByVal formID As String) As FixGuideData
            ' formID is the only argument besides the context. A Nothing reply stays Nothing, and
            ' a reply of another type throws InvalidCastException.
            Return CType(Me.Invoke(userContext, "GetGuideData", formID), FixGuideData)
        End Function

    End Class

    ''' <summary>Data versions of the subsystems (FwkVersionControlLogic).</summary>
    Public Class FwkVersionControlLogicGW
        Inherits ServiceGatewayBase

        Public Function GetSubSystemVersionHistory(ByVal userContext As UserContextData, ByVal subSystemID As String) As VersionControlDataCollection
            ' subSystemID is the only argument, and the collection is cast as returned, with no
            ' sorting or filtering here.
            Return CType(Me.Invoke(userContext, "GetSubSystemVersionHistory", subSystemID), VersionControlDataCollection)
        End Function

    End Class

    ''' <summary>Update history (FwkModuleDownLoadLogic).</summary>
    Public Class FwkModuleDownLoadLogicGW
        Inherits ServiceGatewayBase

        Public Function GetUpdateHistory(ByVal userContext As UserContextData, ByVal subSystemID As String) As DataSet
            ' Takes the same argument as GetSubSystemVersionHistory, but the reply is a plain
            ' DataSet rather than a typed collection.
            Return CType(Me.Invoke(userContext, "GetUpdateHistory", subSystemID), DataSet)
        End Function

    End Class

    ''' <summary>Terminal sign-ins (FwkLoginLogic).</summary>
    Public Class FwkLoginLogicGW
        Inherits ServiceGatewayBase

        Public Sub DeleteLoginUser(ByVal userContext As UserContextData, ByVal terminalGuid As String)
            ' terminalGuid is a String, so a caller holding a Guid must turn it into text first.
            Me.Invoke(userContext, "DeleteLoginUser", terminalGuid)
        End Sub

        ''' <summary>Whether the server is setting up the update service (no context is passed).</summary>
        Public Function GetDwldSetupFlg() As Boolean
            ' CBool makes a Nothing reply False, so the flag reads as not set when the service
            ' returns nothing.
            Return CBool(Me.Invoke(Nothing, "GetDwldSetupFlg"))
        End Function

    End Class

    ''' <summary>Locks (FwkExclusionLogic).</summary>
    Public Class FwkExclusionLogicGW
        Inherits ServiceGatewayBase

        Public Sub ClearMyExclusion(ByVal userContext As UserContextData)
            ' Only the context is passed, so this method cannot name particular locks.
            Me.Invoke(userContext, "ClearMyExclusion")
        End Sub

    End Class

    ''' <summary>Licence file import (FwkLicenseLogic): returns the number of rows registered.</summary>
    Public Class FwkLicenseLogicGW
        Inherits ServiceGatewayBase

        Public Function myLicenseUpdate(ByVal userContext As UserContextData, ByVal licence As DataSet, ByVal csvResult As Boolean) As Integer
            ' The operation name is a string the compiler does not check, so it must stay as
            ' written, lowercase m included. CInt turns a Nothing reply into 0, the same as no
            ' rows registered.
            Return CInt(Me.Invoke(userContext, "myLicenseUpdate", licence, csvResult))
        End Function

    End Class

    ''' <summary>Numbering (FwkSaibanLogic).</summary>
    Public Class FwkSaibanLogicGW
        Inherits ServiceGatewayBase

        Public Function GetNumber(ByVal userContext As UserContextData, ByVal numberKey As String) As Integer
            ' Both numbering calls take only a key and convert the reply with CInt. A Nothing
            ' reply becomes 0, and a reply beyond Integer's range throws OverflowException.
            Return CInt(Me.Invoke(userContext, "GetNumber", numberKey))
        End Function

        Public Function GetLogNumber(ByVal userContext As UserContextData, ByVal numberKey As String) As Integer
            Return CInt(Me.Invoke(userContext, "GetLogNumber", numberKey))
        End Function

    End Class

    ''' <summary>Data lists of the subsystems' tables (DataListLogic).</summary>
    Public Class DataListLogicGW
        Inherits ServiceGatewayBase

        ''' <summary>The entries fitting the filter (Nothing fields and NendoKbn -1 match anything).</summary>
        Public Function GetDataListDatas(ByVal userContext As UserContextData, ByVal filter As DataListResultData.DataListData) As DataListResultData
            ' The filter is sent as given, and this method neither fills in nor checks its fields.
            Return CType(Me.Invoke(userContext, "GetDataListDatas", filter), DataListResultData)
        End Function

        Public Function GetMyNumberDataList(ByVal userContext As UserContextData, ByVal tableAttribute As String) As String()
            ' CType casts to a String array, so an array of another element type, such as
            ' Object(), throws InvalidCastException.
            Return CType(Me.Invoke(userContext, "GetMyNumberDataList", tableAttribute), String())
        End Function

    End Class

    ''' <summary>Data taken out to mobile machines (FwkMobileControlLogic).</summary>
    Public Class FwkMobileControlLogicGW
        Inherits ServiceGatewayBase

        Public Function IsMobileUser(ByVal userContext As UserContextData, ByVal jimushoID As String, ByVal userID As String) As Boolean
            ' jimushoID then userID are passed, the same order as GetJomonInfo in the finger-vein
            ' gateway.
            Return CBool(Me.Invoke(userContext, "IsMobileUser", jimushoID, userID))
        End Function

        Public Function IsCheckOut(ByVal userContext As UserContextData, ByVal komonsakiID As String) As Boolean
            ' IsCheckOut and IsTounenOnly each take only komonsakiID, and a Nothing reply reads as
            ' False in both.
            Return CBool(Me.Invoke(userContext, "IsCheckOut", komonsakiID))
        End Function

        Public Function IsTounenOnly(ByVal userContext As UserContextData, ByVal komonsakiID As String) As Boolean
            Return CBool(Me.Invoke(userContext, "IsTounenOnly", komonsakiID))
        End Function

    End Class

End Namespace
