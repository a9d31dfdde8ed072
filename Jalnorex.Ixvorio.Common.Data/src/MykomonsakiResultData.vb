' Returns a user's own client list as a DataSet on top of the framework ResultData; MyKomonData
' stores and hands out the same DataSet reference, which is Nothing until assigned.
Imports Jalnorex.Ixvorio.Framework.Data

Public Class MykomonsakiResultData
    Inherits ResultData

    ''' <summary>
    ''' データセット
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Dataset As DataSet

    ''' <summary>
    ''' マイ顧問先データ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MyKomonData() As DataSet
        Get
            Return Me.m_Dataset
        End Get
        Set(ByVal Value As DataSet)
            Me.m_Dataset = Value
        End Set
    End Property

End Class
