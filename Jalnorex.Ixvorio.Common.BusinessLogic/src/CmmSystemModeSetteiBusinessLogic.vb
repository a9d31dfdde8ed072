' Reads and writes the action control-mode settings for a user. Each call passes the user context,
' and for writes the form's mode data, straight to a new SystemModeSetteiDac and returns its
' result data unchanged.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Common.Data


''' <summary>
''' 11.SystemMode設定.アクションの制御モード確認を行う
''' </summary>
''' <remarks></remarks>
Public Class CmmSystemModeSetteiBusinessLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' アクション制御モード設定データ取得
    ''' </summary>
    ''' <param name="User"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetActionSettei(ByVal User As UserContextData) As Common.Data.SystemModeSetteiResultData
        Dim result As New Common.Data.SystemModeSetteiResultData()
        Dim dac As New SystemModeSetteiDac()

        result = dac.GetActionSettei(User)

        Return result
    End Function

    ''' <summary>
    ''' アクション制御モード設定データ設定
    ''' </summary>
    ''' <param name="User"></param>
    ''' <param name="formMode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetActionSettei(ByVal User As UserContextData, ByVal formMode As SystemModeSetteiData) As Common.Data.SystemModeSetteiResultData
        Dim dac As New SystemModeSetteiDac()

        ' No validation of formMode happens here, and whatever the DAC returns goes back to the
        ' caller.
        Return dac.SetActionSettei(User, formMode)

    End Function

End Class
