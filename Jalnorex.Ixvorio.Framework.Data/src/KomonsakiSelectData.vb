Namespace Data

    ''' <summary>A client (Komonsaki) and the fiscal years chosen for it.</summary>
    <Serializable()>
    Public Class KomonsakiSelectData
        Public Property NaibuID As Integer
        Public Property KomonsakiID As String
        Public Property Name As String
        ''' <summary>0 corporate, 1 individual.</summary>
        Public Property Kubun As Integer
        ''' <summary>"H" corporate, "K" individual, "N" year-end adjustment.</summary>
        Public Property BusinessKbn As String
        Public Property GroupNumber As Integer
        Public Property FromBasicJigyoNendo As Date
        Public Property ToBasicJigyoNendo As Date
        Public Property FromJigyoNendo As Date
        Public Property ToJigyoNendo As Date
        Public Property ShimebiMonth As Integer
        Public Property ShimebiDay As Integer
        Public Property MultiSelect As Boolean
        Public Property IsKomonsakiChange As Boolean

        ''' <summary>
        ''' MemberwiseClone copies every field. All fields are value types or immutable strings, so
        ''' changing the copy never changes the original. Being Friend, Clone is callable only
        ''' inside this assembly.
        ''' </summary>
        Friend Function Clone() As KomonsakiSelectData
            Return DirectCast(MemberwiseClone(), KomonsakiSelectData)
        End Function
    End Class

    ''' <summary>The contexts of the clients picked on the client-selection screen.</summary>
    <Serializable()>
    Public Class KomonsakiSelectCollection
        ''' <summary>
        ''' The list stores UserContextData, not KomonsakiSelectData. It keeps the order of Add, and
        ''' indexes count from 0 in that order.
        ''' </summary>
        Private ReadOnly m_List As New List(Of UserContextData)

        Public Sub Add(ByVal data As UserContextData)
            m_List.Add(data)
        End Sub

        Public Sub Remove(ByVal index As Integer)
            ' RemoveAt shifts each later entry down by one. After removing index 1 of three
            ' entries, the old index 2 becomes 1. An index out of range throws
            ' ArgumentOutOfRangeException.
            m_List.RemoveAt(index)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Public Function GetKomonsakiSelectData(ByVal index As Integer) As UserContextData
            ' The stored object itself is returned, so changes made through it show in the
            ' collection.
            Return m_List(index)
        End Function
    End Class

    ''' <summary>A client's fiscal years as one subsystem sees them.</summary>
    <Serializable()>
    Public Class SubSystemKomonSearchData
        Public Property NaibuID As Integer
        Public Property FromBasicJigyoNendo As Date
        Public Property ToBasicJigyoNendo As Date
        Public Property FromJigyoNendo As Date
        Public Property ToJigyoNendo As Date
        Public Property ShimebiMonth As Integer
        Public Property ShimebiDay As Integer
    End Class

    ''' <summary>A client's state in one subsystem (processing kind).</summary>
    <Serializable()>
    Public Class ShoriKbnData
        Public Property SubSystemID As String
        Public Property NaibuID As Integer
        Public Property DataVersion As Integer
        Public Property SubSystemUseFlg As Boolean
        Public Property FromJigyoNendo As Date
        Public Property ToJigyoNendo As Date
    End Class

    ''' <summary>ShoriKbnData of one client, looked up by subsystem ID (case-insensitive).</summary>
    <Serializable()>
    Public Class ShoriKbnCollection
        ''' <summary>
        ''' Add does no check for duplicates, so two entries may share a subsystem ID.
        ''' </summary>
        Private ReadOnly m_List As New List(Of ShoriKbnData)

        Public Sub Add(ByVal data As ShoriKbnData)
            m_List.Add(data)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        ''' <summary>The entry of the subsystem, or an empty entry (not in use) if it has none.</summary>
        Public Function GetShoriKbnData(ByVal subSystemID As String) As ShoriKbnData
            For Each data As ShoriKbnData In m_List
                ' The search is linear and returns the first match in Add order, ignoring case.
                ' For example, "zaimu" finds an entry stored as "ZAIMU", and a later duplicate is
                ' never reached.
                If String.Equals(data.SubSystemID, subSystemID, StringComparison.OrdinalIgnoreCase) Then Return data
            Next
            ' The fallback entry is not added to the list, so Count is unchanged. Its NaibuID and
            ' DataVersion are 0, SubSystemUseFlg is False and both dates are Date.MinValue.
            ' Callers always get an object, never Nothing.
            Return New ShoriKbnData With {.SubSystemID = subSystemID}
        End Function
    End Class

    ''' <summary>A client of a client group.</summary>
    <Serializable()>
    Public Class KomonsakiGroupList
        Public Property NaibuID As Integer
    End Class

    <Serializable()>
    Public Class KomonsakiGroupListCollection
        Private ReadOnly m_List As New List(Of KomonsakiGroupList)

        Public Sub Add(ByVal data As KomonsakiGroupList)
            m_List.Add(data)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Public Function GetKomonsakiGroupListData(ByVal index As Integer) As KomonsakiGroupList
            ' Lookup is by position in Add order, and an index out of range throws
            ' ArgumentOutOfRangeException.
            Return m_List(index)
        End Function
    End Class

End Namespace
