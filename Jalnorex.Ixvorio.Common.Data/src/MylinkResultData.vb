' Carries the my-menu data as a DataSet on top of the framework ResultData; MylinkData returns the
' stored reference itself, which stays Nothing until assigned.
Imports Jalnorex.Ixvorio.Framework.Data

Public Class MylinkResultData

    Inherits ResultData

    ''' <summary>
    ''' データセット
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Dataset As DataSet

    ''' <summary>
    ''' マイメニューデータ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MylinkData() As DataSet
        Get
            Return Me.m_Dataset
        End Get
        Set(ByVal Value As DataSet)
            Me.m_Dataset = Value
        End Set
    End Property

End Class
