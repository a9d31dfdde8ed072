' Reads and updates an office's journal-amount input control flags, the zero-input and minus-input
' kinds. GetZaiSystemInfoData returns the DAC's data set as is. UpdateShiwakeKingakuInputSetting
' reads both flags from an M_ZaiSystemInfo table and writes them through the same DAC.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports System.Data.SqlClient

''' <summary>
''' IXVORIO CmmMachineSettingBusinessLogic
''' ビジネスロジッククラス 
''' </summary>
''' <remarks>
''' 作成情報：09.07.02
''' </remarks>
<ClassVersionAttribute("10.2.0")> _
Public Class CmmMachineSettingBusinessLogic
    Inherits Framework.BusinessLogic.BusinessLogicBase

    ''' <summary>
    ''' 仕訳金額関連の入力制御区分取得処理
    ''' </summary>
    ''' <param name="usercontext">ユーザー情報</param>
    ''' <remarks></remarks>
    Public Function GetZaiSystemInfoData(ByVal usercontext As UserContextData) As DataSet

        Dim dac As New ZaiSystemInfoDac

        Return dac.GetZaiSystemInfo(usercontext, Nothing, Nothing, 0)

    End Function


    ''' <summary>
    ''' IXVORIO CmmMachineSettingBusinessLogic
    ''' 仕訳金額関連の入力制御区分情報の更新処理
    ''' </summary>
    ''' <param name="userContext">ユーザー情報</param>
    ''' <param name="ds">更新用データセット</param>
    ''' <returns>更新件数</returns>
    ''' <remarks></remarks>
    Public Function UpdateShiwakeKingakuInputSetting(ByVal userContext As UserContextData, _
                                                     ByVal ds As DataSet) As Integer

        ' Only the first row is read; an empty M_ZaiSystemInfo table makes Rows(0) throw.
        Dim recValue As DataRow = ds.Tables("M_ZaiSystemInfo").Rows(0)

        Dim dac As New ZaiSystemInfoDac

        ' Both columns are converted with NullReplace.NBool before the call, and the DAC's return
        ' value is passed straight back as the count.
        Return dac.UpdateShiwakeKingakuInputKubun(userContext, _
                                                  NullReplace.NBool(recValue.Item("ShiwakeKingakuZeroInputKbn")), _
                                                  NullReplace.NBool(recValue.Item("ShiwakeKingakuMinusInputKbn")), _
                                                  Nothing, _
                                                  Nothing, _
                                                  0)


    End Function

End Class
