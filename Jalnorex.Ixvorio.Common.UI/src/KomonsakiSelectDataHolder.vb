' Carries three values between screens on top of DataHolder: a flag, a number and a selection
' string. Each starts from a fixed default, so a fresh holder reads True, 0 and a non-Nothing
' string until set.
Imports Jalnorex.Ixvorio.Framework.UI

Public Class KomonsakiSelectDataHolder
    Inherits DataHolder

#Region "コンストラクタ"
    Public Sub New()
    End Sub
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' Starts True, so a holder built with New reports the flag as set until a caller clears it.
    ''' </summary>
    Private m_ParentFlg As Boolean = True
    Public Property ParentFlg() As Boolean
        Get
            Return m_ParentFlg
        End Get
        Set(ByVal value As Boolean)
            m_ParentFlg = value
        End Set
    End Property

    Private m_ParentNumber As Int32 = 0
    Public Property ParentNumber() As Int32
        Get
            Return m_ParentNumber
        End Get
        Set(ByVal value As Int32)
            m_ParentNumber = value
        End Set
    End Property

    Private m_SelectedNendo As String = ""
    Public Property SelectedNendo() As String
        Get
            Return m_SelectedNendo
        End Get
        Set(ByVal value As String)
            m_SelectedNendo = value
        End Set
    End Property

#End Region

End Class
