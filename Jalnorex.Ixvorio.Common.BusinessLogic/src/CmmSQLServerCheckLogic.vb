' Decides whether the SQL Server versions reported by CmmSQLServerCheckDac allow mobile use by
' comparing the major and minor parts of the two version strings. Unlike the other classes here,
' it does not inherit BusinessLogicBase.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.DataAccess
''' <summary>
''' SQL Serverホスト環境をチェックする
''' </summary>
''' <remarks>
''' </remarks>
<ClassVersion("3.26.0")> Public Class CmmSQLServerCheckLogic


#Region " Publicメソッド"

    ''' <summary>
    ''' サーバーのSQLカスタムバージョンをチェックする(WindowsMobile用)
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <remarks>
    ''' </remarks>
    Public Function isUseMobile(ByVal userContext As UserContextData) As Boolean
        Dim sqlVer As String
        Dim sqlSvr As String
        Dim sqlDac As New CmmSQLServerCheckDac

        Try

            sqlVer = sqlDac.GetSQLVersion(False)
            Dim sqlVerArr As String() = Split(sqlVer, ".")
            sqlSvr = sqlDac.GetSQLVersion(True)
            Dim sqlSvrArr As String() = Split(sqlSvr, ".")
            If sqlVerArr.Length < 1 OrElse sqlSvrArr.Length < 1 Then
                Throw New Exception("クライアント、もしくはサーバーのSQLServer環境が不正です。")
            End If

            ' Returns True when the GetSQLVersion(True) major part is lower, or when it is equal
            ' and its minor part is no higher than the GetSQLVersion(False) one. For example,
            ' 10.50 against 11.0 gives True, 11.0 against 11.2 gives True, and 12.0 against 11.5
            ' gives False.
            If NullReplace.NInt(sqlSvrArr(0)) < NullReplace.NInt(sqlVerArr(0)) Then
                isUseMobile = True
            ElseIf NullReplace.NInt(sqlSvrArr(0)) = NullReplace.NInt(sqlVerArr(0)) AndAlso _
                    NullReplace.NInt(sqlSvrArr(1)) <= NullReplace.NInt(sqlVerArr(1)) Then
                isUseMobile = True
            Else
                isUseMobile = False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function


#End Region


End Class
