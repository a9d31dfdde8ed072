' Copies print item definitions for one subsystem version and business year. After checking its
' three required inputs, it runs the report-information transfer and then the per-user
' report-setting transfer on one PrintItemTransferDac. Both transfers use the connection and
' transaction the caller owns, so the caller decides whether they commit together.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Common.DataAccess

''' <summary>
''' プリントアイテム転送
''' </summary>
''' <remarks>
''' </remarks>
<ClassVersion("11.0.0")> Public Class CmmPrintItemTransfer
    Inherits BusinessLogicBase

#Region " Publicメソッド"

    ''' <summary>
    ''' プリントアイテムを転送する。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="con">SQLコネクション</param>
    ''' <param name="trans">SQLトランザクション</param>
    ''' <param name="subSystemID">サブシステムＩＤ</param>
    ''' <param name="subSystemVersion">サブシステムバージョン</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub Transfer(ByVal userContext As UserContextData _
                        , ByVal con As SqlConnection _
                        , ByVal trans As SqlTransaction _
                        , ByVal subSystemID As String _
                        , ByVal subSystemVersion As Integer _
                        , ByVal jigyoNendo As Integer)
        Logger.Instance.WriteTrace(LogLevel.Info, "enter")

        ' These checks run before any data access. An empty subsystem ID, or a version or business
        ' year of zero or less, fails the Assert.
        Me.Assert(subSystemID <> "", "サブシステムＩＤは必須です。")
        Me.Assert(subSystemVersion > 0, "サブシステムバージョンは必須です。")
        Me.Assert(jigyoNendo > 0, "事業年度は必須です。")

        Dim dac As New PrintItemTransferDac

        '帳票情報を転送
        dac.Transfer(userContext, con, trans, subSystemID, subSystemVersion, jigyoNendo)

        'ユーザー毎帳票設定情報を転送
        dac.TransferUser(userContext, con, trans, subSystemID, subSystemVersion, jigyoNendo)

        ' Reached only when both transfers return normally, so an exception leaves an enter trace
        ' without a matching leave.
        Logger.Instance.WriteTrace(LogLevel.Info, "leave")
    End Sub

#End Region

End Class
