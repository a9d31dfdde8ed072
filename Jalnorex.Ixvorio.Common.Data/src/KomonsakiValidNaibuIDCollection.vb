''' <summary>
''' The internal ID (NaibuID) valid for each subsystem of a client, with the subsystem's use flag
''' and completion flag. The menus add the subsystem IDs they show; the logic answers with the
''' entries it found.
''' </summary>
Public Class KomonsakiValidNaibuIDCollection

    Private ReadOnly m_List As New List(Of KomonsakiValidNaibuIDData)

    ''' <summary>Adds a subsystem whose internal ID is still to be found (NaibuID 0).</summary>
    Public Sub Add(ByVal subsystemID As String)
        Add(subsystemID, 0, False, False)
    End Sub

    Public Sub Add(ByVal subsystemID As String, ByVal naibuID As Integer, ByVal subSystemUseFlg As Boolean, ByVal shorijokyoKbn As Boolean)
        Dim data As New KomonsakiValidNaibuIDData
        data.SubsystemID = subsystemID
        data.NaibuID = naibuID
        data.SubSystemUseFlg = subSystemUseFlg
        data.ShorijokyoKbn = shorijokyoKbn
        m_List.Add(data)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_List.Count
        End Get
    End Property

    Public Function GetKomonsakiValidNaibuIDData(ByVal index As Integer) As KomonsakiValidNaibuIDData
        Return m_List(index)
    End Function

    ''' <summary>
    ''' The first entry of the subsystem (case-insensitive); for a subsystem never added, an
    ''' entry of its own with NaibuID 0 (not found yet) that the collection does not keep.
    ''' </summary>
    Public Function GetKomonsakiValidNaibuIDData(ByVal subsystemID As String) As KomonsakiValidNaibuIDData
        For Each data As KomonsakiValidNaibuIDData In m_List
            If String.Equals(data.SubsystemID, subsystemID, StringComparison.OrdinalIgnoreCase) Then Return data
        Next
        Dim empty As New KomonsakiValidNaibuIDData
        empty.SubsystemID = subsystemID
        Return empty
    End Function

End Class
