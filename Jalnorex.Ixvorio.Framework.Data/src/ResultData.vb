Namespace Data

    ''' <summary>Base of the results the logic layer hands back: a code (0 = success) and a message.</summary>
    <Serializable()>
    Public Class ResultData
        Public Property Code As Integer
        Public Property Message As String
    End Class

    ''' <summary>The data list (tables of a subsystem with their kinds) of a backup or conversion.</summary>
    <Serializable()>
    Public Class DataListResultData
        Inherits ResultData

        Public Property DataList As DataSet
        Public Property DataListDatas As DataListData()

        ''' <summary>One table of the data list, also the filter of a data list query.</summary>
        <Serializable()>
        Public Structure DataListData
            Public TableName As String
            Public TableAttribute As String
            Public SubSystemID As String
            ''' <summary>1: one table per data version (the version is appended to the name).</summary>
            Public NendoKbn As Integer
            Public Option2 As String
            Public Option3 As String
            Public Option4 As String
            Public Option5 As String
        End Structure
    End Class

    ''' <summary>Permission grid data (subsystem, client or function permissions).</summary>
    <Serializable()>
    Public Class PermissionResultData
        Inherits ResultData
        Public Property PermissionDataSet As DataSet
    End Class

    <Serializable()>
    Public Class UserSetteiResultData
        Inherits ResultData
        Public Property UserSetteiDs As DataSet
        Public Property NotUsableSubSystemData As DataSet
    End Class

    <Serializable()>
    Public Class ClientConnectInfoResultData
        Inherits ResultData
        ''' <summary>Table "ClientConnectInfo".</summary>
        Public Property ConnectInfo As DataSet
    End Class

    <Serializable()>
    Public Class UserInfoResultData
        Inherits ResultData
        Public Property UserID As String
        Public Property UserName As String
    End Class

    ''' <summary>Licence count and end date of a subsystem.</summary>
    <Serializable()>
    Public Class SystemInfoResultData
        Inherits ResultData
        Public Property LicenseCount As Integer
        Public Property ToKigen As Date
    End Class

    ''' <summary>Whether the client count is at or over the licence limit.</summary>
    <Serializable()>
    Public Class RestrictionResultData
        Inherits ResultData
        Public Property isMax As Boolean
        Public Property isOver As Boolean
        Public Property LowCostFlg As Boolean
        Public Property LowCostKomonsakiCount As Integer
    End Class

    ''' <summary>A column name and its value.</summary>
    <Serializable()>
    Public Class GeneralColumnData
        Public Property ColumnName As String
        Public Property ColumnData As Object
    End Class

    ''' <summary>A user as edited on the user settings screens.</summary>
    <Serializable()>
    Public Class UserSetteiData
        Public Property UserID As String
        ''' <summary>The user ID before an edit (empty for a new user).</summary>
        Public Property MotoUserID As String
        Public Property InternalID As String
        Public Property UserName As String
        Public Property UserNameRyakusyo As String
        Public Property Password As String
        Public Property WindowsAccount As String
        Public Property WindowsPassword As String
        Public Property AdminiPermission As Boolean
        Public Property KomonsakiUserKbn As Boolean
        Public Property KomonsakiPermissionFlg As Boolean
        Public Property FuncPermissionFlg As Boolean
        Public Property KeiriSystemKbn As FwkConst.ZaiSystemKbn
    End Class

    ''' <summary>Access check of one user to one subsystem, form or control.</summary>
    <Serializable()>
    Public Class AccessControllerInfoData
        Public Property UserID As String
        Public Property SubSystemID As String
        Public Property FormID As String
        Public Property ControlID As String
        Public Property Valid As Boolean
        Public Property InvalidReason As String
    End Class

    <Serializable()>
    Public Class AccessControllerInfoCollection
        Inherits List(Of AccessControllerInfoData)
    End Class

End Namespace
