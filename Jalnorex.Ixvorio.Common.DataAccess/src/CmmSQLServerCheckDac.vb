Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Library
Imports System.Data.SqlClient

''' <summary>
'''SQLSERVERチェック Data Access Class
''' </summary>
<ClassVersion("3.26.1")> _
Public Class CmmSQLServerCheckDac
    Inherits Framework.DataAccess.DacBase

#Region " 定数定義 "

#End Region

#Region " メソッド定義 "

#Region " 業務関連 "
#Region " 取得処理 "
    ''' <summary>
    ''' SQLServerのバージョンの取得
    ''' </summary>
    Public Function GetSQLVersion(ByVal isServerVersion As Boolean) As String
        Dim con As SqlConnection
        Try
            ' DBコネクションの作成
            If isServerVersion = True Then
                ' True reads the version of the configured Pap05DB server; False reads the local
                ' Ixvorio instance through master with Windows authentication, so the two results
                ' can differ.
                con = Framework.DataAccess.Connection.Create("Pap05DB")
            Else
                con = New SqlConnection("Server=(local)\Ixvorio;Database=master;Trusted_Connection=True;")
            End If
            con.Open()

            ' パラメータ作成
            Dim pCol As New ParameterCollection()

            ' SQL文の生成
            Dim sqlStr As String
            sqlStr = "SELECT SERVERPROPERTY('productversion')"
            Dim o As String = NullReplace.NStr(ExecScalar(con, Nothing, sqlStr, pCol, 0))

            ' コネクションのクローズ
            con.Close()
            Return o
        Catch ex As Exception
            Throw ex
        Finally
            ' con stays Nothing only when creating the connection failed; otherwise it is disposed
            ' even when Open or the query throws.
            If Not ((con Is Nothing)) Then
                con.Dispose()
            End If
        End Try
    End Function

#End Region

#End Region

#End Region


End Class
