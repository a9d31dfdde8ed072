Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' What the user confirmation sheet prints: the user, the office, and the user's subsystem
''' (table SubSystemPermission) and client (table KomonsakiPermission) permissions.
''' </summary>
Public Class CmmConfirmationSheetResultData
    Inherits ResultData

    Public Property UserInfoData As UserSetteiData
    Public Property JimushoInfoData As CmmJimushoInfoData
    Public Property SubSystemPermissionData As DataSet
    Public Property KomonsakiPermissionData As DataSet

End Class

''' <summary>
''' The lines of the parent/child client list: per line the client's ID and name, 0 for a
''' parent or single client and 1 for a child (ParentChildKbn), and 1 where a line closes a
''' group (LineKbn).
''' </summary>
Public Class CmmOyakoKmnListData

    Public Property ShoriNendo As String
    Public Property KomonsakiID As String()
    Public Property KomonsakiName As String()
    Public Property ParentChildKbn As Integer()
    Public Property LineKbn As Integer()

End Class
