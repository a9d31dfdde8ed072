''' <summary>
''' 一覧画面受け渡し用
''' </summary>
<Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersion("2.70.0")> 
Public Class CmmRegisteredWinUserListHolder
    Inherits Jalnorex.Ixvorio.Framework.UI.DataHolder
    ''' <summary>Windows ユーザID</summary>
    Private m_WindowsUserID As String

    ''' <summary>
    ''' Stores and returns the Windows user ID exactly as given, with no validation, so Nothing or
    ''' an empty string passes through unchanged.
    ''' </summary>
    Public Property WindowsUserID() As String
        Get
            Return Me.m_WindowsUserID
        End Get
        Set(ByVal Value As String)
            Me.m_WindowsUserID = Value
        End Set
    End Property

    ''' <summary>ユーザ名</summary>
    Private m_UserName As String

    ''' <summary>
    ''' Works like WindowsUserID: the value set is kept as is, so any checks fall to whatever code
    ''' fills or reads this holder.
    ''' </summary>
    Public Property UserName() As String
        Get
            Return Me.m_UserName
        End Get
        Set(ByVal Value As String)
            Me.m_UserName = Value
        End Set
    End Property
End Class
