''' <summary>
''' 財務申告書各プロジェクト繰越データチェッククラス
''' </summary>
''' <remarks></remarks>
Public Class ZaiPjTransferCheckData

    ''' <summary>
    ''' プロジェクト計算エラー発生フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ProjectCalcErrorFlg As Boolean = False
    ''' <summary>
    ''' Starts False and changes only through this setter, so a fresh instance reports no project
    ''' calculation error.
    ''' </summary>
    Public Property ProjectCalcErrorFlg() As Boolean
        Get
            Return m_ProjectCalcErrorFlg
        End Get
        Set(ByVal value As Boolean)
            m_ProjectCalcErrorFlg = value
        End Set
    End Property

    ''' <summary>
    ''' 配賦額差額エラー発生フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_HaifugakuSagakuErrorFlg As Boolean = False
    ''' <summary>
    ''' Also starts False and is kept apart from ProjectCalcErrorFlg, so both can be set on the same
    ''' instance.
    ''' </summary>
    Public Property HaifugakuSagakuErrorFlg() As Boolean
        Get
            Return m_HaifugakuSagakuErrorFlg
        End Get
        Set(ByVal value As Boolean)
            m_HaifugakuSagakuErrorFlg = value
        End Set
    End Property

    ''' <summary>
    ''' 部門コード
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BumonCode As String = String.Empty
    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so callers can compare or concatenate it before
    ''' it is set.
    ''' </summary>
    Public Property BumonCode() As String
        Get
            Return m_BumonCode
        End Get
        Set(ByVal value As String)
            m_BumonCode = value
        End Set
    End Property

    ''' <summary>
    ''' 科目コード
    ''' </summary>
    ''' <remarks></remarks>
    Private m_OtherCountChar As String = String.Empty
    ''' <summary>
    ''' Has the same String.Empty default as BumonCode. The setter does not reject Nothing, so a
    ''' caller can still store it.
    ''' </summary>
    Public Property OtherCountChar() As String
        Get
            Return m_OtherCountChar
        End Get
        Set(ByVal value As String)
            m_OtherCountChar = value
        End Set
    End Property
End Class
