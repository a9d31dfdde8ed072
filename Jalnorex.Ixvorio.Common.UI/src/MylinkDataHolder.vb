''' <summary>
''' MylinkDataHolder
''' </summary>
Public Class MylinkDataHolder
    Inherits Framework.UI.DataHolder

    ''' <summary>
    ''' Stays Nothing until set. The property stores and returns the same DataSet reference without
    ''' copying or checking it.
    ''' </summary>
    Private m_MylinkData As DataSet

    Public Property MylinkData() As DataSet
        Get
            Return m_MylinkData
        End Get
        Set(ByVal value As DataSet)
            m_MylinkData = value
        End Set
    End Property

End Class
