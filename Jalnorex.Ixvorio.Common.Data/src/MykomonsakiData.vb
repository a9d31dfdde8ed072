''' <summary>
''' Holds one entry of a user's own client list, as MyKomonsakiCollection stores it: group ID, sort
''' number and client ID. The two Integers start at 0 and KomonsakiID at Nothing, and the setters
''' keep any value given, so ordering by SortNumber is left to callers.
''' </summary>
Public Class MykomonsakiData

    ' グループID
    Private m_GroupID As Integer
    Public Property GroupID() As Integer
        Get
            Return m_GroupID
        End Get
        Set(ByVal Value As Integer)
            m_GroupID = Value
        End Set
    End Property

    ''' <summary>
    ''' 並び順
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SortNumber As Integer
    Public Property SortNumber() As Integer
        Get
            Return m_SortNumber
        End Get
        Set(ByVal Value As Integer)
            m_SortNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' 顧問先ID
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KomonsakiID As String
    Public Property KomonsakiID() As String
        Get
            Return m_KomonsakiID
        End Get
        Set(ByVal Value As String)
            m_KomonsakiID = Value
        End Set
    End Property
End Class
