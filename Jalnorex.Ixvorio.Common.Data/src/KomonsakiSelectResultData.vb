Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' The lists of the client-selection screens (staff, years, clients): the DataSet the DAC
''' fills, handed on unchanged.
''' </summary>
Public Class KomonsakiSelectResultData
    Inherits ResultData

    Public Property KomonData As DataSet

End Class

''' <summary>A client picked for the fiscal-year rollover, with its place in a parent/child group.</summary>
Public Class KomonsakiGroupData

    Public Property NaibuID As Integer
    Public Property FukusuJigyoKbn As Boolean
    Public Property ParentKbn As Boolean
    Public Property ParentNaibuID As Integer
    ''' <summary>Set by the rollover checks: False when the client may not be carried over.</summary>
    Public Property IsCanTransfer As Boolean

End Class

''' <summary>The group entries of the picked clients, kept in the order of the selection.</summary>
Public Class KomonsakiGroupCollection

    Private ReadOnly m_List As New List(Of KomonsakiGroupData)

    Public Sub Add(ByVal data As KomonsakiGroupData)
        m_List.Add(data)
    End Sub

    Public Sub Remove(ByVal index As Integer)
        m_List.RemoveAt(index)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_List.Count
        End Get
    End Property

    Public Function GetKomonsakiGroupData(ByVal index As Integer) As KomonsakiGroupData
        Return m_List(index)
    End Function

End Class
