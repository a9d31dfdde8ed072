' Carries a processing-kind string and an integer result through the DataHolder base class for
' common backup screens. The values are stored and returned as they are, with no checks.
Option Strict Off
Option Explicit On


Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersionAttribute("1.0.0")> _
Public Class CommonBackupDataHolder
    Inherits DataHolder

    Private PrvIntResult As Integer
    Private m_backupshorikbn As String

    Public Property ShoriKbn() As String
        Get
            Return m_backupshorikbn
        End Get

        Set(ByVal value As String)
            m_backupshorikbn = value
        End Set
    End Property

    Public Property PrtIntResult() As Integer
        Get
            Return PrvIntResult
        End Get

        Set(ByVal Value As Integer)
            PrvIntResult = Value
        End Set
    End Property
End Class
