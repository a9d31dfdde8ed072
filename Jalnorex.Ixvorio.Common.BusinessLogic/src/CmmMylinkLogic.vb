' Forwards the current user's my-link list operations to MylinkDac. Reading, registering and
' deleting each create their own MylinkDac and pass the user context through, so the class keeps
' no state between calls.
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic

Public Class CmmMylinkLogic
    Inherits BusinessLogicBase


#Region "マイリンク"

    ''' <summary>
    ''' マイリンクリストを取得する
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetMylinkList(ByVal UserContext As UserContextData) As Common.Data.MylinkResultData
        Dim result As New Common.Data.MylinkResultData()
        Dim dac As New MylinkDac()

        result = dac.GetMylinkList(UserContext)

        Return result

    End Function

    ''' <summary>
    ''' マイリンクを登録する
    ''' </summary>
    ''' <remarks></remarks>
    Public Function InsertMylinkList(ByVal UserContext As UserContextData, _
                                      ByVal ds As DataSet) As DataSet

        Dim Dac As New MylinkDac()

        'DBにマイリンクを登録
        Dac.InsertMylinkList(UserContext, ds)

        ' Hands back the same DataSet object the caller passed in, not a reloaded one.
        Return ds

    End Function

    ''' <summary>
    ''' マイリンクを削除する
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DeleteMylinkList(ByVal UserContext As UserContextData) As Boolean

        Dim Dac As New MylinkDac()

        'DBのマイリンクを削除
        Dac.DeleteMylinkList(UserContext)

        ' Always returns True once the DAC call returns, so a failed delete reaches the caller
        ' only as an exception.
        Return True

    End Function


#End Region


End Class
