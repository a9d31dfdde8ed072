Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

''' <summary>
''' Each method forwards to the server operation named by the string passed to Invoke. That
''' string must match the server side, not the VB method name, so renaming a method here is safe
''' but editing the string breaks the call.
''' </summary>
Public Class CmmSystemVersionInfoLogicGW
    Inherits ServiceGatewayBase

    '----------------------------------------------------------------------------------
    ' PG IDE で実装したメソッドを自動的に生成
    ' ただし、実装したメソッドは PG IDE にて削除されないかぎり残り続きます）

    ''' <summary>
    ''' システムバーションとビルド番号を取得
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <returns>システムバージョン情報</returns>
    Public Function GetSystemVersionInfo(ByVal userContext As UserContextData) As SystemVersionInfoResultData
        ' Only the user context is sent, and the result is converted to
        ' SystemVersionInfoResultData. GetSystemVersionInfo2 asks for the same kind of
        ' information as a DataSet instead.
        Return Me.Invoke(userContext, "GetSystemVersionInfo")
    End Function
    ''' <summary>
    ''' SQLサーバのバージョン情報を取得します。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <returns>SQLサーバのバージョン情報</returns>
    ''' <remarks>2011/11/25</remarks>
    Public Function GetSQLVersionInfo(ByVal userContext As UserContextData) As String
        Return Me.Invoke(userContext, "GetSQLVersionInfo")
    End Function

    ''' <summary>
    ''' SQLサーバのバージョン情報を取得します。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <returns>SQLサーバのバージョン情報</returns>
    ''' <remarks>2011/11/25</remarks>
    Public Function GetClientSQLVersionInfo(ByVal userContext As UserContextData) As String
        ' This shares its summary with GetSQLVersionInfo but calls a different server
        ' operation, so the two strings must stay distinct.
        Return Me.Invoke(userContext, "GetClientSQLVersionInfo")
    End Function

    ''' <summary>
    ''' ZaiDLLバージョン情報を取得します。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <returns>DataSet</returns>
    ''' <remarks>2020/06/02</remarks>
    Public Function GetZaiDllVersionInfo(ByVal userContext As UserContextData) As DataSet
        Return Me.Invoke(userContext, "GetZaiDllVersionInfo")
    End Function
    ''' <summary>
    ''' システムバーションとビルド番号を取得します。(DataSet)
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <returns>DataSet</returns>
    ''' <remarks>2021/04/21</remarks>
    Public Function GetSystemVersionInfo2(ByVal userContext As UserContextData) As DataSet
        Return Me.Invoke(userContext, "GetSystemVersionInfo2")
    End Function
    ''' <summary>
    ''' 制作・販売元、ユーザー者、連番、機能番号
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <returns>DataSet</returns>
    ''' <remarks>2022/06/21　版管理方法変更(H33 Phase2.2)</remarks>
    Public Function GetKinoKyokaLicenseInfo(ByVal userContext As UserContextData) As DataSet
        ' Only the user context is sent. The licence details come back as a DataSet whose
        ' layout the server decides.
        Return Me.Invoke(userContext, "GetKinoKyokaLicenseInfo")
    End Function


End Class
