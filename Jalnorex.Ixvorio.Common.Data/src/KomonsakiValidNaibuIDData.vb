''' <summary>
''' 顧問先に対して有効な内部IDデータ
''' </summary>
''' <remarks></remarks>
Public Class KomonsakiValidNaibuIDData

    ''' <summary>
    ''' Pairs a subsystem ID with an internal ID. As plain fields, m_SubsystemID stays Nothing and
    ''' m_NaibuID stays 0 until their setters run, so a 0 ID can mean it was never set.
    ''' </summary>
    Private m_SubsystemID As String
    Private m_NaibuID As Int32
    ''' <summary>
    ''' Both flags default to False. The processing-status value is held as a Boolean, so only two
    ''' states can be stored and read back.
    ''' </summary>
    Private m_SubSystemUseFlg As Boolean
    Private m_ShorijokyoKbn As Boolean

    ''' <summary>
    ''' サブシステムID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SubsystemID() As String
        Get
            Return Me.m_SubsystemID
        End Get
        Set(ByVal Value As String)
            Me.m_SubsystemID = Value
        End Set
    End Property

    ''' <summary>
    ''' 内部ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NaibuID() As Int32
        Get
            Return Me.m_NaibuID
        End Get
        Set(ByVal Value As Int32)
            ' No range check is made here; any Int32, including 0 or negative values, is stored as
            ' given.
            Me.m_NaibuID = Value
        End Set
    End Property

    ''' <summary>
    ''' サブシステム利用可否フラグ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SubSystemUseFlg() As Boolean
        Get
            Return Me.m_SubSystemUseFlg
        End Get
        Set(ByVal Value As Boolean)
            Me.m_SubSystemUseFlg = Value
        End Set
    End Property

    ''' <summary>
    ''' 処理状況区分
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShorijokyoKbn() As Boolean
        Get
            Return Me.m_ShorijokyoKbn
        End Get
        Set(ByVal Value As Boolean)
            Me.m_ShorijokyoKbn = Value
        End Set
    End Property

End Class
