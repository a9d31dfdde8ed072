' Reads and updates M_ZaiSystemInfo rows selected by the JimushoID of the user context. Each
' public method takes an optional connection and transaction: when the connection is Nothing it
' calls the DacBase overload without them, otherwise it forwards both so the work runs on the
' caller's connection. DataVersion defaults to 0 and is passed through unchanged. The read uses
' ZaiSystemInfo to build a DataSet whose table is named M_ZaiSystemInfo, and
' UpDateChohyoFontOriginalKbn reads its value from a table of that same name, so a DataSet from
' GetZaiSystemInfo fits its input.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.DataAccess.DacBase
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.Text

''' <summary>
''' 財務会計　システム情報 Data Access クラスです。
''' </summary>
<ClassVersionAttribute("10.2.0")> _
Public Class ZaiSystemInfoDac
    Inherits DacBase

#Region " 財務会計　システム情報の取得 "

    ''' <summary>
    ''' 財務会計　システム情報を取得します。
    ''' </summary>
    ''' <param name="UserContext">UserContextDataオブジェクト</param>
    ''' <param name="DataVersion">取得するDataVersion</param>
    ''' <returns>各テーブルの内容</returns>
    Public Function GetZaiSystemInfo(ByVal UserContext As UserContextData _
                            , Optional ByVal con As SqlClient.SqlConnection = Nothing _
                            , Optional ByVal trans As SqlClient.SqlTransaction = Nothing _
                            , Optional ByVal DataVersion As Integer = 0) As DataSet
        ' パラメータコレクション取得
        Dim params As New DacBase.ParameterCollection

        ' 変数宣言
        Dim strsql As String

        ' 初期化
        strsql = "SELECT * FROM M_ZaiSystemInfo "
        ' The only filter is JimushoID, and SELECT * returns every column, so the result holds
        ' every M_ZaiSystemInfo row for that JimushoID.
        strsql &= "WHERE JimushoID = @JimushoID "

        ' 条件設定
        ' SQLパラメータ設定
        params.Add("@JimushoID", UserContext.JimushoID)

        ' トランザクションの有無によってリクエストを変える
        If con Is Nothing Then
            ' Without a connection the overload that takes no transaction is used, so a trans
            ' passed without con is ignored.
            Return ExecSelect(strsql, params, AddressOf ZaiSystemInfo, DataVersion)
        Else
            ' With a caller's connection, trans is forwarded as given, even when it is Nothing.
            Return ExecSelect(con, trans, strsql, params, AddressOf ZaiSystemInfo, DataVersion)
        End If
    End Function

#End Region


#Region " データセット作成 "

    ''' <summary>
    ''' データセットを返します。
    ''' </summary>
    Private Function ZaiSystemInfo() As DataSet

        '戻り値のデータセット
        Dim ds As New DataSet
        ' This name must match the table that UpDateChohyoFontOriginalKbn reads from its incoming
        ' DataSet; renaming one side breaks that hand-off.
        ds.Tables.Add("M_ZaiSystemInfo")
        Return ds
    End Function

#End Region

#Region " 帳票フォントオリジナル区分の更新 "

    ''' <summary>
    ''' 帳票フォントオリジナル区分の更新
    ''' </summary>
    ''' <param name="UserContext">UserContextDataオブジェクト</param>
    ''' <param name="DataVersion">取得するDataVersion</param>
    Public Function UpDateChohyoFontOriginalKbn(ByVal UserContext As UserContextData _
                            , ByVal ds As DataSet _
                            , Optional ByVal con As SqlClient.SqlConnection = Nothing _
                            , Optional ByVal trans As SqlClient.SqlTransaction = Nothing _
                            , Optional ByVal DataVersion As Integer = 0) As Integer

        ' パラメータコレクション取得
        Dim params As New DacBase.ParameterCollection
        Dim sb As New StringBuilder
        Dim iRes As Integer = 0
        Dim strsql As String

        ' 初期化
        strsql &= "UPDATE M_ZaiSystemInfo SET ChohyoFontOriginalKbn = @ChohyoFontOriginalKbn , "
        ' LastUpdateTime is set by the database server's getdate(), not by the client clock.
        strsql &= "LastUpdateUserID = @LastUpdateUserID ,LastUpdateTime=getdate() "
        strsql &= "where JimushoID = @JimushoID "

        ' 条件設定
        ' SQLパラメータ設定

        params.Add("@JimushoID")
        ' The three parameters are first declared by name only and given values afterwards through
        ' Items, so each name here must match the key used below exactly.
        params.Add("@ChohyoFontOriginalKbn")
        params.Add("@LastUpdateUserID")

        params.Items("@JimushoID").Value = UserContext.JimushoID
        ' The new value comes from row 0 of the M_ZaiSystemInfo table in ds, and any other rows
        ' are ignored. If ds lacks that table, Tables returns Nothing and the member access fails;
        ' if the table is empty, Rows(0) throws.
        params.Items("@ChohyoFontOriginalKbn").Value = ds.Tables("M_ZaiSystemInfo").Rows(0).Item("ChohyoFontOriginalKbn")
        params.Items("@LastUpdateUserID").Value = UserContext.User.UserID


        If con Is Nothing Then
            ' The Integer that ExecUpdate returns is passed back to the caller unchanged.
            Return ExecUpdate(strsql, params, DataVersion)
        Else
            Return ExecUpdate(con, trans, strsql, params, DataVersion)
        End If

    End Function

#End Region

#Region "UpdateShiwakeKingakuInputKubun"
    ''' <summary>
    ''' 仕訳金額入力区分の更新を行います。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト情報</param>
    ''' <param name="allowZeroInput">０入力可か否か</param>
    ''' <param name="allowMinusInput">マイナス金額入力可か否か</param>
    ''' <remarks>仕訳金額入力区分の更新を行います。</remarks>
    Public Function UpdateShiwakeKingakuInputKubun(ByVal userContext As UserContextData, _
                                                   ByVal allowZeroInput As Boolean, _
                                                   ByVal allowMinusInput As Boolean, _
                                                   Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                                   Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
                                                   Optional ByVal dataVersion As Int32 = 0) As Int32

        Dim params As DacBase.ParameterCollection

        params = New DacBase.ParameterCollection
        params.Add("@JimushoID", userContext.JimushoID)

        ' The two Boolean flags are bound as they are, with no mapping to other codes in this
        ' method.
        params.Add("@ShiwakeKingakuZeroInputKbn", allowZeroInput)
        params.Add("@ShiwakeKingakuMinusInputKbn", allowMinusInput)
        params.Add("@LastUpdateUserID", userContext.User.UserID)

        ' The test is inverted compared with the other methods, but the rule is the same: a
        ' supplied connection selects the overload that takes a connection and transaction.
        If Not con Is Nothing Then
            Return MyBase.ExecUpdate(con, trans, _
                                     "UPDATE [dbo].[M_ZaiSystemInfo] " & _
                                     "  SET [ShiwakeKingakuZeroInputKbn] = @ShiwakeKingakuZeroInputKbn " & _
                                     "     ,[ShiwakeKingakuMinusInputKbn] = @ShiwakeKingakuMinusInputKbn " & _
                                     "     ,[LastUpdateUserID] = @LastUpdateUserID " & _
                                     "     ,[LastUpdateTime] = GETDATE() " & _
                                     "WHERE [JimushoID] = @JimushoID", _
                                     params, dataVersion)
        Else
            ' This SQL text repeats the text in the other branch character for character, so any
            ' column change must be made in both branches.
            Return MyBase.ExecUpdate( _
                                     "UPDATE [dbo].[M_ZaiSystemInfo] " & _
                                     "  SET [ShiwakeKingakuZeroInputKbn] = @ShiwakeKingakuZeroInputKbn " & _
                                     "     ,[ShiwakeKingakuMinusInputKbn] = @ShiwakeKingakuMinusInputKbn " & _
                                     "     ,[LastUpdateUserID] = @LastUpdateUserID " & _
                                     "     ,[LastUpdateTime] = GETDATE() " & _
                                     "WHERE [JimushoID] = @JimushoID", _
                                     params, dataVersion)
        End If
    End Function

#End Region

End Class
