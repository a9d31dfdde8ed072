''' <summary>
''' Wraps an ArrayList of MykomonsakiData. The indexer casts each item back with DirectCast, so
''' anything else put into the public list throws InvalidCastException on read, and indexes outside
''' 0 to Count-1 throw ArgumentOutOfRangeException in both the indexer and Remove.
''' </summary>
Public Class MyKomonsakiCollection

    Public m_MyKomonsakiData As New ArrayList()

    Default Public ReadOnly Property GetMyKomonsakiData(ByVal Index As Integer) As MykomonsakiData
        Get
            Return DirectCast(Me.m_MyKomonsakiData(Index), MykomonsakiData)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return Me.m_MyKomonsakiData.Count
        End Get
    End Property

    Public Sub Add(ByVal MyKomonsakiData As MykomonsakiData)
        Me.m_MyKomonsakiData.Add(MyKomonsakiData)
    End Sub

    Public Sub Remove(ByVal Index As Integer)
        Me.m_MyKomonsakiData.RemoveAt(Index)
    End Sub

End Class
