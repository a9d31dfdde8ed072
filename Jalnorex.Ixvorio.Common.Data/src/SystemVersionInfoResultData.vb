' Carries two version-info DataSets on top of the framework ResultData, one for the system and one
' for the common system. They are independent fields, each Nothing until set, so a caller may fill
' only one, and readers must check each for Nothing before use.
Imports Jalnorex.Ixvorio.Framework.Data

Public Class SystemVersionInfoResultData
    Inherits ResultData

    ''' <summary>
    ''' システムバージョン情報
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SystemVersionInfo As DataSet

    ''' <summary>
    ''' 共通システムバージョン情報
    ''' </summary>
    ''' <remarks></remarks>
    Private m_CommonVersionInfo As DataSet

    ''' <summary>
    ''' システムバージョン情報
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SystemVersionInfo() As DataSet
        Get
            Return Me.m_SystemVersionInfo
        End Get
        Set(ByVal Value As DataSet)
            Me.m_SystemVersionInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' 共通システムバージョン情報
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CommonVersionInfo() As DataSet
        Get
            Return Me.m_CommonVersionInfo
        End Get
        Set(ByVal Value As DataSet)
            Me.m_CommonVersionInfo = Value
        End Set
    End Property

End Class
