' Loads and saves the side-menu layout for the logged-in user through FwkCmmSideMenuInfoDac. Every
' method builds a new DAC, supplies the user ID from the context and returns the DAC's result, so
' reading and writing share nothing but the data store.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Exceptions
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

<ClassVersion("11.0.0")> Public Class CmmSideMenuBusinessLogic
    Inherits BusinessLogicBase

#Region "CmmSideMenuDac共通処理"

    ''' <summary>
    ''' サイドメニュー情報を取得する
    ''' </summary>
    ''' <param name="userContext"></param>
    ''' <returns>サイドメニュー配置情報のDataSet</returns>
    ''' <remarks></remarks>
    Public Function GetSideMenuInfoData(ByVal userContext As UserContextData) As CmmSideMenuInfoData

        Dim dac As New FwkCmmSideMenuInfoDac()
        ' The lookup key is the office ID plus the user ID. The DAC result is cast with CType, so
        ' anything not convertible to CmmSideMenuInfoData throws InvalidCastException here.
        Return CType(dac.SelectInfo(userContext.JimushoID, _
                                    userContext.User.UserID, _
                                    Nothing, _
                                    Nothing, 0), CmmSideMenuInfoData)

    End Function

    ''' <summary>
    ''' サイドメニュー情報をマスターに登録する
    ''' </summary>
    ''' <param name="userContext"></param>
    ''' <param name="sideMenuInfoData"></param>
    ''' <returns>登録レコード件数</returns>
    ''' <remarks></remarks>
    Public Function InsertSideMenuInfoData(ByVal userContext As UserContextData, _
                                            ByVal sideMenuInfoData As CmmSideMenuInfoData) As Integer

        Dim dac As New FwkCmmSideMenuInfoDac()
        ' Unlike the read, only the user ID from the context reaches the DAC, and the rows to
        ' insert come entirely from sideMenuInfoData.
        Return dac.InsertInfo(sideMenuInfoData, Nothing, Nothing, 0, userContext.User.UserID)

    End Function

    ''' <summary>
    ''' サイドメニュー情報をマスターを更新する
    ''' </summary>
    ''' <param name="userContext"></param>
    ''' <param name="sideMenuInfoData"></param>
    ''' <returns>更新レコード件数</returns>
    ''' <remarks>更新対象は、配置フラグ</remarks>
    Public Function UpdateSideMenuInfoData(ByVal userContext As UserContextData, _
                                            ByVal sideMenuInfoData As CmmSideMenuInfoData) As Integer

        Dim dac As New FwkCmmSideMenuInfoDac()
        ' Uses the same argument order as the insert, so the two calls differ only in the DAC
        ' method used.
        Return dac.UpdateInfo(sideMenuInfoData, Nothing, Nothing, 0, userContext.User.UserID)

    End Function

#End Region

End Class
