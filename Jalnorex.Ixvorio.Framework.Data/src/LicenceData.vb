Namespace Data

    ''' <summary>Client licence count and its end date.</summary>
    <Serializable()>
    Public Class KomonsakiLicenseData
        Public Property KomonsakiLicense As Integer
        Public Property KomonsakiToKigen As Date
    End Class

    ''' <summary>State of the client licence: Status 2 or 3 make the menus warn; ToKigen its end.</summary>
    <Serializable()>
    Public Class KomonsakiLicenseLimitData
        Public Property Status As Integer
        Public Property ToKigen As Date
    End Class

    ''' <summary>State of the subsystem licences and the table of their end dates.</summary>
    <Serializable()>
    Public Class SubSystemLisenceLimitData
        Public Property Status As Integer
        Public Property LimitDateList As DataTable
    End Class

    ''' <summary>An option licence of a subsystem.</summary>
    <Serializable()>
    Public Class OptionLicenceData
        Public Property LicenceState As FwkConst.OptionLicenceKbn
        Public Property ToKigen As Date
    End Class

    ''' <summary>A version (revision "n.n.n") of a subsystem's history.</summary>
    <Serializable()>
    Public Class VersionControlData
        Public Property SubSystemID As String
        Public Property Revision As String
    End Class

    ''' <summary>The version history of a subsystem and its highest version.</summary>
    <Serializable()>
    Public Class ZaimuVerHistoryData
        Protected ReadOnly m_List As New List(Of VersionControlData)

        Public Sub Add(ByVal data As VersionControlData)
            m_List.Add(data)
        End Sub

        ''' <summary>The entry of the highest revision (set by the logic layer that reads the history).</summary>
        Public Property MaxVersionData As VersionControlData
    End Class

    ''' <summary>The version history as a list (newest first, as the logic layer fills it).</summary>
    <Serializable()>
    Public Class VersionControlDataCollection
        Inherits ZaimuVerHistoryData

        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As VersionControlData
            Get
                Return m_List(index)
            End Get
        End Property
    End Class

End Namespace
