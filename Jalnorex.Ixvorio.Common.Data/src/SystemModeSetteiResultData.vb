Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' システムモード設定情報結果データ
''' </summary>
''' <remarks></remarks>
Public Class SystemModeSetteiResultData
    Inherits ResultData

    ''' <summary>
    ''' 設定データ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SetteiData As DataSet


    ''' <summary>
    ''' 設定データ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SetteiData() As DataSet
        Get
            ' Returns the stored DataSet reference, which is Nothing until assigned, so callers
            ' should check it before reading tables.
            Return Me.m_SetteiData
        End Get
        Set(ByVal Value As DataSet)
            Me.m_SetteiData = Value
        End Set
    End Property

End Class
