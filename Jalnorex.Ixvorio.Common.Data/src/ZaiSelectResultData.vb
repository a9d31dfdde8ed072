Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' 財務選択情報結果データ
''' </summary>
Public Class ZaiSelectResultData
    Inherits ResultData


    ''' <summary>
    ''' 財務選択情報
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ZaiSelectData As DataSet

    ''' <summary>
    ''' 財務選択情報
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ZaiSelectData() As DataSet
        Get
            ' Returns the stored DataSet itself, not a copy; Nothing until assigned.
            Return Me.m_ZaiSelectData
        End Get
        Set(ByVal Value As DataSet)
            Me.m_ZaiSelectData = Value
        End Set
    End Property

End Class
