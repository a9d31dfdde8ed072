''' <summary>
''' Licences left per subsystem of the office (table C_SubSystemPermission: SubSystemID, TrialFlg,
''' LicenseCountNokori), read by the user entry wizard.
''' </summary>
Public Class CmmSubSystemPermissionData
    Inherits DataSet

    ''' <summary>
    ''' The table is added to Tables so the C_SubSystemPermission property can find it by name.
    ''' </summary>
    Public Sub New()
        MyBase.New("CmmSubSystemPermissionData")
        Tables.Add(New C_SubSystemPermissionDataTable())
    End Sub

    Public ReadOnly Property C_SubSystemPermission() As C_SubSystemPermissionDataTable
        Get
            Return DirectCast(Tables("C_SubSystemPermission"), C_SubSystemPermissionDataTable)
        End Get
    End Property

    Public Class C_SubSystemPermissionDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("C_SubSystemPermission")
            ' The columns are typed String, Boolean and Integer. Setting a value that cannot be
            ' converted to the column's type throws when the row value is assigned.
            Columns.Add("SubSystemID", GetType(String))
            Columns.Add("TrialFlg", GetType(Boolean))
            Columns.Add("LicenseCountNokori", GetType(Integer))
        End Sub

        Protected Overrides Function GetRowType() As Type
            Return GetType(C_SubSystemPermissionRow)
        End Function

        ''' <summary>
        ''' Makes NewRow and loaded rows C_SubSystemPermissionRow, so callers can cast rows to reach
        ''' the typed properties.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New C_SubSystemPermissionRow(builder)
        End Function
    End Class

    Public Class C_SubSystemPermissionRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public ReadOnly Property SubSystemID() As String
            Get
                Return Framework.Library.NullReplace.NStr(Me("SubSystemID"))
            End Get
        End Property

        Public ReadOnly Property TrialFlg() As Boolean
            Get
                ' NBool turns the stored value into a Boolean, so this property never hands back
                ' DBNull to the wizard.
                Return Framework.Library.NullReplace.NBool(Me("TrialFlg"))
            End Get
        End Property

        ''' <summary>
        ''' NInt gives an Integer, so callers can compare the remaining count against 0 without a
        ''' DBNull check.
        ''' </summary>
        Public ReadOnly Property LicenseCountNokori() As Integer
            Get
                Return Framework.Library.NullReplace.NInt(Me("LicenseCountNokori"))
            End Get
        End Property
    End Class

End Class
