''' <summary>
''' システムモード設定データ
''' </summary>
Public Class SystemModeSetteiData

    ''' <summary>
    ''' Defaults to False, so replace-open mode is off until a caller sets it.
    ''' </summary>
    Private m_ReplaceOpen As Boolean

    Public Property ReplaceOpen() As Boolean
        Get
            Return Me.m_ReplaceOpen
        End Get
        Set(ByVal Value As Boolean)
            Me.m_ReplaceOpen = Value
        End Set
    End Property

End Class
