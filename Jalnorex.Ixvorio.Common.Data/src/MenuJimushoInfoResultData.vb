' Carries a menu office-info result on top of the framework ResultData: an export folder path
' string and a completion-display flag, both plain fields with no checks.
Imports Jalnorex.Ixvorio.Framework.Data

Public Class MenuJimushoInfoResultData
    Inherits ResultData

    ''' <summary>
    ''' 完了表示要否
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KnaryoHyojiUmu As Boolean

    ''' <summary>
    ''' エクスポート先フォルダパス
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExportFolderPath() As String
        Get
            Return Me.m_ExportFolderPath
        End Get
        Set(ByVal Value As String)
            Me.m_ExportFolderPath = Value
        End Set
    End Property
    Private m_ExportFolderPath As String

    ''' <summary>
    ''' 完了表示要否
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property KanryoHyojiUmu() As Boolean
        Get
            ' Reads and writes the field m_KnaryoHyojiUmu declared above, which defaults to False,
            ' so no completion display is signalled until it is set.
            Return Me.m_KnaryoHyojiUmu
        End Get
        Set(ByVal Value As Boolean)
            Me.m_KnaryoHyojiUmu = Value
        End Set
    End Property
End Class
