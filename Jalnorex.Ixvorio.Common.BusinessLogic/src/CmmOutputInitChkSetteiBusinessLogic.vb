' Reads and updates the report font settings through ZaiSystemInfoDac. Each method creates its own
' DAC and returns the DAC's result unchanged.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.Exceptions
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.Data.SqlClient

''' <summary>
''' 2.初期値処理設定.初期値処理の設定を行う
''' </summary>
''' <remarks></remarks>
<ClassVersion("3.90.0")> Public Class CmmOutputInitChkSetteiBusinessLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' 帳票用フォント設定情報取得
    ''' </summary>
    ''' <param name="userContext"></param>
    ''' <returns>帳票用フォント設定情報</returns>
    ''' <remarks></remarks>
    Public Function GetZaiSystemInfo(ByVal userContext As UserContextData) As DataSet

        Dim dac As New ZaiSystemInfoDac()

        ' Passes the same fixed trailing arguments (Nothing, Nothing, 0) as the update below, and
        ' this method gives callers no way to supply other values.
        Return dac.GetZaiSystemInfo(userContext, Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 帳票用フォント設定情報(原本種別)更新
    ''' </summary>
    ''' <param name="userContext"></param>
    ''' <param name="ds"></param>
    ''' <returns>更新件数</returns>
    ''' <remarks></remarks>
    Public Function UpDateChohyoFontOriginalKbn(ByVal userContext As UserContextData _
                                               , ByVal ds As DataSet) As Integer

        Dim dac As New ZaiSystemInfoDac()

        ' The DAC's integer result is returned untouched as the update count.
        Return dac.UpDateChohyoFontOriginalKbn(userContext, ds, Nothing, Nothing, 0)

    End Function

End Class
