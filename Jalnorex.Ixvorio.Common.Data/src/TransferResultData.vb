Imports Jalnorex.Ixvorio.Framework.Data
Public Class TransferResultData
    Inherits ResultData

    ''' <summary>
    ''' 処理年度更新後内部ID
    ''' </summary>
    ''' <remarks></remarks>
    Private m_NewNaibuID As Integer = 0

    ''' <summary>
    ''' Starts at 0, so a result that was never given an ID reads as 0.
    ''' </summary>
    Public Property NewNaibuID() As Integer
        Get
            Return Me.m_NewNaibuID
        End Get
        Set(ByVal Value As Integer)
            Me.m_NewNaibuID = Value
        End Set
    End Property

End Class
