' Carries data between backup screens through the DataHolder base class: source and destination
' client-info string arrays, a result code, a processing kind and an execution kind. Each property
' reads or writes one field with no checks.
Option Strict Off
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersionAttribute("1.0.0")> _
Public Class CommonCommunication
    Inherits DataHolder

    ''' <summary>
    ''' Arrays are reference types and the getters return these fields directly, so editing an array
    ''' a caller got from the getter changes the stored data.
    ''' </summary>
    Private PrvStrMotoKmnInfo() As String
    Private PrvStrSakiKmnInfo() As String
    Private PrvIntResult As Integer
    Private PrvIntYesNo As Integer
    ''' <summary>
    ''' The TSShoriKbn property uses this field; the holder has no property named ShoriKbn.
    ''' </summary>
    Private ShoriKbn As String        ' 2012/11/16 DMS№533 顧問先情報の選択方法 add
    Private m_ExecKbn As Integer

    Public Property PrtStrMotoKomonInfo() As String()
        Get
            Return PrvStrMotoKmnInfo
        End Get

        Set(ByVal Value As String())
            PrvStrMotoKmnInfo = Value
        End Set
    End Property

    Public Property PrtStrSakiKomonInfo() As String()
        Get
            Return PrvStrSakiKmnInfo
        End Get

        Set(ByVal Value As String())
            PrvStrSakiKmnInfo = Value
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
    ' 2012/11/16 DMS№533 顧問先情報の選択方法 add
    Public Property TSShoriKbn() As String
        Get
            Return ShoriKbn
        End Get

        Set(ByVal Value As String)
            ShoriKbn = Value
        End Set
    End Property
    Public Property ExecKbn() As Integer
        Get
            Return m_ExecKbn
        End Get
        Set(ByVal value As Integer)
            m_ExecKbn = value
        End Set
    End Property
End Class
