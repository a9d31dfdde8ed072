Imports System.Text
Imports Jalnorex.Ixvorio.Framework.DataAccess.DacBase
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess

''' <summary>
''' Declares no fields of its own; each call builds a fresh StringBuilder and ParameterCollection,
''' so calls share no state in this class.
''' </summary>
Public Class TodokedeInfoDac
    Inherits DacBase

#Region "届出大分類情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetTodokedeMajorCategoryInfo()
    '--------------------------------------------------------------------------------
    Public Function GetTodokedeMajorCategoryInfo( _
                    Optional ByVal con As SqlConnection = Nothing, _
                    Optional ByVal trans As SqlTransaction = Nothing, _
                    Optional ByVal DataVersion As Integer = 0) As DataSet
        ' The WHERE clause uses only literals, so this list stays empty and is passed to
        ' ExecSelect unchanged.
        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder

        Sql = New StringBuilder
        Sql.Append("SELECT Category1, ")
        Sql.Append("       Category2, ")
        Sql.Append("       Category3, ")
        Sql.Append("       CategoryName, ")
        Sql.Append("       SortNumber ")
        Sql.Append("from   M_CmmTodokedeCategoryInfo ")
        ' Major categories are the rows whose second and third levels are both 0: of rows (1,0,0),
        ' (1,2,0) and (1,2,3), only (1,0,0) is returned.
        Sql.Append("where Category2 = 0 ")
        Sql.Append("and Category3 = 0 ")
        ' Rows come back in SortNumber order rather than key order, so the display order is
        ' whatever SortNumber CategoryUpdate last wrote.
        Sql.Append("order by SortNumber ")

        ' When con is Nothing the first ExecSelect overload runs and trans is not passed even if
        ' given; with a connection the query runs on it and inside trans. DataVersion, 0 by
        ' default, is handed on unchanged in both cases.
        Dim SqlStr As String = Sql.ToString

        '戻り値用DS

        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(SqlStr, ParaList, AddressOf GetMajorCategoryInfo, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, SqlStr, ParaList, AddressOf GetMajorCategoryInfo, DataVersion)
        End If
    End Function

    Private Function GetMajorCategoryInfo() As DataSet
        '　戻り値用DS
        Dim TodokedeMajorCategoryInfoDs As New DataSet
        '　DataSet名称設定
        TodokedeMajorCategoryInfoDs.Tables.Add("TodokedeMajorCategory")

        Return TodokedeMajorCategoryInfoDs
    End Function

#End Region

#Region "届出中分類情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetTodokedeMidlleCategoryInfo()
    '--------------------------------------------------------------------------------
    Public Function GetTodokedeMidlleCategoryInfo( _
                    Optional ByVal con As SqlConnection = Nothing, _
                    Optional ByVal trans As SqlTransaction = Nothing, _
                    Optional ByVal DataVersion As Integer = 0) As DataSet
        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder

        Sql = New StringBuilder
        Sql.Append("SELECT Category1, ")
        Sql.Append("       Category2, ")
        Sql.Append("       Category3, ")
        Sql.Append("       CategoryName, ")
        Sql.Append("       SortNumber ")
        Sql.Append("from   M_CmmTodokedeCategoryInfo ")
        ' Middle categories have a non-zero second level but no third: (1,2,0) qualifies, while
        ' (1,0,0) and (1,2,3) do not.
        Sql.Append("where Category2 > 0 ")
        Sql.Append("and Category3 = 0 ")
        Sql.Append("order by SortNumber ")

        Dim SqlStr As String = Sql.ToString

        '戻り値用DS

        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(SqlStr, ParaList, AddressOf GetMidlleCategoryInfo, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, SqlStr, ParaList, AddressOf GetMidlleCategoryInfo, DataVersion)
        End If
    End Function

    ''' <summary>
    ''' Factory for the middle-category query; the table name keeps the Midlle spelling, so code
    ''' that looks the table up by name must use it too.
    ''' </summary>
    Private Function GetMidlleCategoryInfo() As DataSet
        '　戻り値用DS
        Dim TodokedeMidlleCategoryInfoDs As New DataSet
        '　DataSet名称設定
        TodokedeMidlleCategoryInfoDs.Tables.Add("TodokedeMidlleCategory")

        Return TodokedeMidlleCategoryInfoDs
    End Function

#End Region

#Region "届出小分類情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetTodokedeMinorCategoryInfo()
    '--------------------------------------------------------------------------------
    Public Function GetTodokedeMinorCategoryInfo( _
                    Optional ByVal con As SqlConnection = Nothing, _
                    Optional ByVal trans As SqlTransaction = Nothing, _
                    Optional ByVal DataVersion As Integer = 0) As DataSet
        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder

        Sql = New StringBuilder
        Sql.Append("SELECT Category1, ")
        Sql.Append("       Category2, ")
        Sql.Append("       Category3, ")
        Sql.Append("       CategoryName, ")
        Sql.Append("       SortNumber ")
        Sql.Append("from   M_CmmTodokedeCategoryInfo ")
        ' Minor categories are chosen by Category3 > 0 alone, with no test on Category2, so a row
        ' such as (1,0,3) is returned here as well.
        Sql.Append("where Category3 > 0 ")
        Sql.Append("order by SortNumber ")

        Dim SqlStr As String = Sql.ToString

        '戻り値用DS

        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(SqlStr, ParaList, AddressOf GetMinorCategoryInfo, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, SqlStr, ParaList, AddressOf GetMinorCategoryInfo, DataVersion)
        End If
    End Function

    Private Function GetMinorCategoryInfo() As DataSet
        '　戻り値用DS
        Dim TodokedeMinorCategoryInfoDs As New DataSet
        '　DataSet名称設定
        TodokedeMinorCategoryInfoDs.Tables.Add("TodokedeMinorCategory")

        Return TodokedeMinorCategoryInfoDs
    End Function

#End Region

#Region "届出情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetTodokedeFormInfo()
    '--------------------------------------------------------------------------------
    Public Function GetTodokedeFormInfo(ByVal Category1 As Integer, _
                                       ByVal Category2 As Integer, _
                                       ByVal Category3 As Integer, _
                                       ByVal TodokedeFormID As String, _
                                       Optional ByVal con As SqlConnection = Nothing, _
                                       Optional ByVal trans As SqlTransaction = Nothing, _
                                       Optional ByVal DataVersion As Integer = 0) As DataSet

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        ' Only the first nine characters of the passed ID are used, as a prefix: 'ABCDEFGHIJK'
        ' becomes 'ABCDEFGHI' and the LIKE below matches every form ID starting with it, while an
        ' ID of nine or fewer characters is used whole.
        Dim WorkFormID As String = Mid(TodokedeFormID, 1, 9)

        Sql = New StringBuilder
        Sql.Append("SELECT Category1, ")
        Sql.Append("       Category2, ")
        Sql.Append("       Category3, ")
        Sql.Append("       TodokedeFormID, ")
        Sql.Append("       TodokedeFormName, ")
        Sql.Append("       TodokedeXFTFileName, ")
        Sql.Append("       TodokedePDFHelpName, ")
        Sql.Append("       TodokedeKisaiYoryoName, ")
        Sql.Append("       TodokedeReleaseDate, ")
        Sql.Append("       TodokedeShikibetsuFlug, ")
        Sql.Append("       TodokedeShinseiTaiouUmu ")
        Sql.Append("from   M_CmmTodokedeFormInfo ")
        Sql.Append("where Category1 = @Category1 ")
        Sql.Append("and Category2 = @Category2 ")
        Sql.Append("and Category3 = @Category3 ")
        ' The '%' is appended on the server, so the prefix stays a parameter value; any % or _
        ' inside it still acts as a LIKE wildcard.
        Sql.Append("and TodokedeFormID LIKE @TodokedeFormID + '%' ")
        Sql.Append("order by TodokedeShikibetsuFlug desc , TodokedeFormID desc ")

        SqlStr = Sql.ToString

        ParaList.Add("@Category1", Category1)
        ParaList.Add("@Category2", Category2)
        ParaList.Add("@Category3", Category3)
        ParaList.Add("@TodokedeFormID", WorkFormID)

        '戻り値用DS

        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(SqlStr, ParaList, AddressOf GetTodokedeFormInfo, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, SqlStr, ParaList, AddressOf GetTodokedeFormInfo, DataVersion)
        End If
    End Function

    Private Function GetTodokedeFormInfo() As DataSet
        '　戻り値用DS
        Dim TodokedeFormInfoDs As New DataSet
        '　DataSet名称設定
        TodokedeFormInfoDs.Tables.Add("TodokedeForm")
        Return TodokedeFormInfoDs
    End Function
#End Region

#Region "届出検索情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetSerchFormInfo()
    '--------------------------------------------------------------------------------
    Public Function GetSerchFormInfo(ByVal SerchName As String, _
                                       Optional ByVal con As SqlConnection = Nothing, _
                                       Optional ByVal trans As SqlTransaction = Nothing, _
                                       Optional ByVal DataVersion As Integer = 0) As DataSet

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        Sql = New StringBuilder
        Sql.Append("SELECT Category1, ")
        Sql.Append("       Category2, ")
        Sql.Append("       Category3, ")
        Sql.Append("       TodokedeFormID, ")
        Sql.Append("       TodokedeFormName, ")
        Sql.Append("       TodokedeXFTFileName, ")
        Sql.Append("       TodokedePDFHelpName, ")
        Sql.Append("       TodokedeKisaiYoryoName, ")
        Sql.Append("       TodokedeReleaseDate, ")
        Sql.Append("       TodokedeShikibetsuFlug, ")
        Sql.Append("       TodokedeShinseiTaiouUmu ")
        Sql.Append("from   M_CmmTodokedeFormInfo ")
        ' Substring match on the name: 'abc' finds any name containing abc anywhere, an empty
        ' SerchName matches every row whose name is not NULL, and % or _ in the search text act as
        ' wildcards.
        Sql.Append("WHERE TodokedeFormName LIKE '%' + @TodokedeFormName + '%' ")
        ' Newest release first; forms with equal release values are ordered by ascending ID,
        ' unlike the descending ID order of GetTodokedeFormInfo.
        Sql.Append("order by TodokedeReleaseDate desc , TodokedeFormID asc ")

        SqlStr = Sql.ToString

        ParaList.Add("@TodokedeFormName", SerchName)

        '戻り値用DS

        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(SqlStr, ParaList, AddressOf GetSerchFormInfo, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, SqlStr, ParaList, AddressOf GetSerchFormInfo, DataVersion)
        End If
    End Function

    ''' <summary>
    ''' Factory for the name search, creating one empty table named SerchForm.
    ''' </summary>
    Private Function GetSerchFormInfo() As DataSet
        '　戻り値用DS
        Dim SerchFormInfoDs As New DataSet
        '　DataSet名称設定
        SerchFormInfoDs.Tables.Add("SerchForm")
        Return SerchFormInfoDs
    End Function
#End Region

#Region "届出情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetTodokedeFormData()
    '--------------------------------------------------------------------------------
    Public Function GetTodokedeFormData(ByVal TodokedeFormID As String, _
                                        Optional ByVal con As SqlConnection = Nothing, _
                                        Optional ByVal trans As SqlTransaction = Nothing, _
                                        Optional ByVal DataVersion As Integer = 0) As DataSet

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        Sql = New StringBuilder
        Sql.Append("SELECT TodokedeFormID, ")
        Sql.Append("       TodokedeXFTFileName, ")
        Sql.Append("       TodokedePDFHelpName, ")
        Sql.Append("       TodokedeKisaiYoryoName, ")
        Sql.Append("       TodokedeShikibetsuFlug ")
        Sql.Append("from   M_CmmTodokedeFormInfo ")
        ' Exact ID match, unlike the nine-character prefix in GetTodokedeFormInfo, and there is no
        ' ORDER BY, so if an ID occurs more than once the row order is whatever the server
        ' returns.
        Sql.Append("where TodokedeFormID  = @TodokedeFormID ")

        SqlStr = Sql.ToString

        ParaList.Add("@TodokedeFormID", TodokedeFormID)

        '戻り値用DS

        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(SqlStr, ParaList, AddressOf GetTodokedeFormData, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, SqlStr, ParaList, AddressOf GetTodokedeFormData, DataVersion)
        End If
    End Function

    Private Function GetTodokedeFormData() As DataSet
        '　戻り値用DS
        Dim TodokedeFormInfoDs As New DataSet
        '　DataSet名称設定
        TodokedeFormInfoDs.Tables.Add("TodokedeFormData")
        Return TodokedeFormInfoDs
    End Function
#End Region

#Region "フォームデータ取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetTodokedeCategoryInfo()
    '--------------------------------------------------------------------------------
    Public Function GetTodokedeCategoryInfo(ByVal Category1 As Integer, _
                                       ByVal Category2 As Integer, _
                                       ByVal Category3 As Integer, _
                                       Optional ByVal con As SqlConnection = Nothing, _
                                       Optional ByVal trans As SqlTransaction = Nothing, _
                                       Optional ByVal DataVersion As Integer = 0) As DataSet

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        Sql = New StringBuilder
        Sql.Append("SELECT Category1, ")
        Sql.Append("       Category2, ")
        Sql.Append("       Category3, ")
        Sql.Append("       TodokedeFormID ")
        Sql.Append("from   M_CmmTodokedeFormInfo ")
        Sql.Append("where Category1 = @Category1 ")
        Sql.Append("and Category2 = @Category2 ")
        Sql.Append("and Category3 = @Category3 ")
        ' Returns only the keys and form IDs for one exact category triple, in ascending ID order;
        ' a triple with no forms yields an empty table.
        Sql.Append("order by TodokedeFormID ")

        SqlStr = Sql.ToString

        ParaList.Add("@Category1", Category1)
        ParaList.Add("@Category2", Category2)
        ParaList.Add("@Category3", Category3)

        '戻り値用DS
        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(SqlStr, ParaList, AddressOf GetTodokedeCategoryInfo, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, SqlStr, ParaList, AddressOf GetTodokedeCategoryInfo, DataVersion)
        End If
    End Function

    Private Function GetTodokedeCategoryInfo() As DataSet
        '　戻り値用DS
        Dim TodokedeCategoryInfoDs As New DataSet
        '　DataSet名称設定
        TodokedeCategoryInfoDs.Tables.Add("TodokedeCategory")

        Return TodokedeCategoryInfoDs
    End Function

#End Region

#Region "タグ情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetTodokedeTagInfo()
    '--------------------------------------------------------------------------------
    Public Function GetTodokedeTagInfo(ByVal TodokedeFormID As String, _
                                       Optional ByVal con As SqlConnection = Nothing, _
                                       Optional ByVal trans As SqlTransaction = Nothing, _
                                       Optional ByVal DataVersion As Integer = 0) As DataSet

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        Sql = New StringBuilder
        Sql.Append("SELECT TodokedeFormID, ")
        Sql.Append("       TodokedeFormTagName, ")
        Sql.Append("       ePAPMasterName, ")
        Sql.Append("       ePAPFieldName, ")
        Sql.Append("       ePAPFieldAttribute, ")
        Sql.Append("       ePAPFieldAttribute2, ")
        Sql.Append("       TodokedeFormTagAddInfo ")
        Sql.Append("from   M_CmmTodokedeFormTaginfo ")
        ' Returns every tag row of one form with no ORDER BY, so the row order is not fixed.
        Sql.Append("where TodokedeFormID = @TodokedeFormID")

        SqlStr = Sql.ToString

        ParaList.Add("@TodokedeFormID", TodokedeFormID)

        '戻り値用DS

        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(SqlStr, ParaList, AddressOf GetTodokedeTagInfo, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, SqlStr, ParaList, AddressOf GetTodokedeTagInfo, DataVersion)
        End If
    End Function

    Private Function GetTodokedeTagInfo() As DataSet
        '　戻り値用DS
        Dim TodokedeTagInfoDs As New DataSet
        '　DataSet名称設定
        TodokedeTagInfoDs.Tables.Add("TodokedeTag")

        Return TodokedeTagInfoDs
    End Function

#End Region

#Region "M_TodokedeTagInfoテーブル更新"
    '--------------------------------------------------------------------------------
    '   Menthod Name : SetTodokedeTagInfo()
    '--------------------------------------------------------------------------------
    Public Function SetTodokedeTagInfo(ByVal TodokedeFormID As String, _
                                  ByVal TodokedeFormTagName As String, _
                                  ByVal ePAPMasterName As String, _
                                  ByVal ePAPFieldName As String, _
                                  ByVal ePAPFieldAttribute As Integer, _
                                  ByVal ePAPFieldAttribute2 As String, _
                                  ByVal TodokedeFormTagAddInfo As String, _
                                  Optional ByVal con As SqlConnection = Nothing, _
                                  Optional ByVal trans As SqlTransaction = Nothing, _
                                  Optional ByVal DataVersion As Integer = 0) As Integer

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        Sql = New StringBuilder
        Sql.Append("UPDATE M_CmmTodokedeFormTaginfo ")
        Sql.Append("SET TodokedeFormID = @TodokedeFormID, ")
        Sql.Append("TodokedeFormTagName = @TodokedeFormTagName, ")
        Sql.Append("ePAPMasterName = @ePAPMasterName, ")
        Sql.Append("ePAPFieldName = @ePAPFieldName, ")
        Sql.Append("ePAPFieldAttribute = @ePAPFieldAttribute, ")
        Sql.Append("ePAPFieldAttribute2 = @ePAPFieldAttribute2, ")
        Sql.Append("TodokedeFormTagAddInfo = @TodokedeFormTagAddInfo ")
        Sql.Append("WHERE TodokedeFormID = @TodokedeFormID AND TodokedeFormTagName = @TodokedeFormTagName")

        SqlStr = Sql.ToString

        ParaList.Add("@TodokedeFormID", TodokedeFormID)
        ParaList.Add("@TodokedeFormTagName", TodokedeFormTagName)
        ParaList.Add("@ePAPMasterName", ePAPMasterName)
        ParaList.Add("@ePAPFieldName", ePAPFieldName)
        ParaList.Add("@ePAPFieldAttribute", ePAPFieldAttribute)
        ParaList.Add("@ePAPFieldAttribute2", ePAPFieldAttribute2)
        ParaList.Add("@TodokedeFormTagAddInfo", TodokedeFormTagAddInfo)

        ' Same connection choice as the queries, but the Integer from ExecUpdate is returned
        ' directly to the caller.
        If con Is Nothing Then
            Return ExecUpdate(SqlStr, ParaList, DataVersion)
        Else
            Return ExecUpdate(con, trans, SqlStr, ParaList, DataVersion)
        End If
    End Function
#End Region

#Region "DBへのタグ情報テーブル追加 -- AddTodokedeTagInfo"
    ''' <summary>
    ''' Inserts one tag row through the ExecInsert overload that takes no connection, with
    ''' DataVersion fixed at 0, so it cannot join a caller's transaction; AddTodokedeFormTagInfo
    ''' runs the same INSERT inside a given transaction.
    ''' </summary>
    Public Function AddTodokedeTagInfo(ByVal TodokedeFormID As String, _
                                                 ByVal TodokedeFormTagName As String, _
                                                 ByVal ePAPMasterName As String, _
                                                 ByVal ePAPFieldName As String, _
                                                 ByVal ePAPFieldAttribute As Integer, _
                                                 ByVal ePAPFieldAttribute2 As String, _
                                                 ByVal TodokedeFormTagAddInfo As String) As Integer

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        Sql = New StringBuilder
        Sql.Append("INSERT ")
        Sql.Append("INTO ")
        Sql.Append("M_CmmTodokedeFormTaginfo ")
        Sql.Append("(TodokedeFormID, ")
        Sql.Append("TodokedeFormTagName, ")
        Sql.Append("ePAPMasterName, ")
        Sql.Append("ePAPFieldName, ")
        Sql.Append("ePAPFieldAttribute, ")
        Sql.Append("ePAPFieldAttribute2, ")
        Sql.Append("TodokedeFormTagAddInfo) ")
        Sql.Append("VALUES ")
        Sql.Append("(@TodokedeFormID, ")
        Sql.Append("@TodokedeFormTagName, ")
        Sql.Append("@ePAPMasterName, ")
        Sql.Append("@ePAPFieldName, ")
        Sql.Append("@ePAPFieldAttribute, ")
        Sql.Append("@ePAPFieldAttribute2, ")
        Sql.Append("@TodokedeFormTagAddInfo) ")

        SqlStr = Sql.ToString

        'パラメータコレクション設定
        ParaList.Add("@TodokedeFormID", TodokedeFormID)
        ParaList.Add("@TodokedeFormTagName", TodokedeFormTagName)
        ParaList.Add("@ePAPMasterName", ePAPMasterName)
        ParaList.Add("@ePAPFieldName", ePAPFieldName)
        ParaList.Add("@ePAPFieldAttribute", ePAPFieldAttribute)
        ParaList.Add("@ePAPFieldAttribute2", ePAPFieldAttribute2)
        ParaList.Add("@TodokedeFormTagAddInfo", TodokedeFormTagAddInfo)

        'ExecInsertメソッド実行
        Return ExecInsert(SqlStr, ParaList, 0)
    End Function
#End Region

#Region "DBから設定項目の削除 -- DelTodokedeTagInfo"
    ''' <summary>
    ''' Deletes the tag row keyed by form ID and tag name; like AddTodokedeTagInfo it takes no
    ''' connection or transaction and always passes DataVersion 0.
    ''' </summary>
    Public Function DelTodokedeTagInfo(ByVal TodokedeFormID As String, ByVal TodokedeFormTagName As String) As Integer

        Dim ParaList As New ParameterCollection
        Dim Sql As StringBuilder
        Dim SqlStr As String

        Sql = New System.Text.StringBuilder

        Sql.Append("DELETE ")
        Sql.Append("FROM ")
        Sql.Append("M_CmmTodokedeFormTaginfo ")
        Sql.Append("WHERE ")
        Sql.Append("TodokedeFormID=@TodokedeFormID ")
        Sql.Append("AND ")
        Sql.Append("TodokedeFormTagName=@TodokedeFormTagName")

        SqlStr = Sql.ToString

        'パラメータコレクション設定
        ParaList.Add("@TodokedeFormID", TodokedeFormID)
        ParaList.Add("@TodokedeFormTagName", TodokedeFormTagName)

        Return ExecDelete(SqlStr, ParaList, 0)
    End Function

#End Region

#Region "申請先情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetTodokedeKomonsakiInfo()
    '--------------------------------------------------------------------------------
    Public Function GetTodokedeKomonsakiInfo(ByVal KomonsakiID As String, ByVal NaibuID As Integer, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As DataSet

        '　戻り値用DS

        Dim strSQL As String = ""

        '　Selectの作成
        strSQL = strSQL & "Select * "
        ' Select * returns every column of the matched row, so the result's columns follow the
        ' table definition rather than a fixed list.
        strSQL = strSQL & "From M_CmmKomonsakiInfo "
        strSQL = strSQL & "Where KomonsakiID = @KomonsakiID "
        ' Both the string KomonsakiID and the integer NaibuID must match for a row to be returned.
        strSQL = strSQL & "and NaibuID = @NaibuID "

        '　パラメータコレクション設定
        Dim ParaList As New ParameterCollection
        ParaList.Add("@KomonsakiID", KomonsakiID)
        ParaList.Add("@NaibuID", NaibuID)

        '　SQL実行
        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(strSQL, ParaList, AddressOf GetKomonsakiDataSet, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, strSQL, ParaList, AddressOf GetKomonsakiDataSet, DataVersion)
        End If

    End Function

    '---------------------------------------------------------------------------
    '　Menthod Name : GetKomonsakiDataSet()
    '---------------------------------------------------------------------------
    Private Function GetKomonsakiDataSet() As DataSet

        '　戻り値用DS
        Dim KomonsakiInfoDs As New DataSet
        '　DataSet名称設定
        KomonsakiInfoDs.Tables.Add("KomonsakiInfo")
        '　戻り値
        Return KomonsakiInfoDs

    End Function
#End Region

#Region "税務署情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetTodokedeOfficeInfo()
    '--------------------------------------------------------------------------------
    Public Function GetTodokedeOfficeInfo(ByVal JimushoID As String, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As DataSet

        '　戻り値用DS

        Dim strSQL As String = ""

        '　Selectの作成
        strSQL = strSQL & "Select * "
        strSQL = strSQL & "From M_CmmJimushoInfo "
        ' Lookup by JimushoID alone; the result table comes from GetOfficeDataSet and is therefore
        ' named OfficeInfo.
        strSQL = strSQL & "Where JimushoID = @JimushoID "

        '　パラメータコレクション設定
        Dim ParaList As New ParameterCollection
        ParaList.Add("@JimushoID", JimushoID)

        '　SQL実行
        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(strSQL, ParaList, AddressOf GetOfficeDataSet, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, strSQL, ParaList, AddressOf GetOfficeDataSet, DataVersion)
        End If

    End Function
#End Region

#Region "税理士情報取得処理"
    '--------------------------------------------------------------------------------
    '　Menthod Name : GetZeirishiInfo()
    '--------------------------------------------------------------------------------
    Public Function GetZeirishiInfo(ByVal JimushoID As String, ByVal ZeirishiName As String, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As DataSet

        '　戻り値用DS

        Dim strSQL As String = ""

        '　Selectの作成
        strSQL = strSQL & "Select * "
        ' Uses GetOfficeDataSet as its factory too, so its result table is also named OfficeInfo
        ' even though the rows come from M_CmmZeirishiInfo.
        strSQL = strSQL & "From M_CmmZeirishiInfo "
        strSQL = strSQL & "Where JimushoID = @JimushoID "
        ' Exact equality on the name, not LIKE, so the passed name must equal the stored value for
        ' the given JimushoID.
        strSQL = strSQL & "AND ZeirishiName = @ZeirishiName "

        '　パラメータコレクション設定
        Dim ParaList As New ParameterCollection
        ParaList.Add("@JimushoID", JimushoID)
        ParaList.Add("@ZeirishiName", ZeirishiName)

        '　SQL実行
        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(strSQL, ParaList, AddressOf GetOfficeDataSet, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, strSQL, ParaList, AddressOf GetOfficeDataSet, DataVersion)
        End If

    End Function
#End Region

#Region "GetOfficeDataSet()"
    '---------------------------------------------------------------------------
    '　Menthod Name : GetOfficeDataSet()
    '---------------------------------------------------------------------------
    Private Function GetOfficeDataSet() As DataSet
        '　戻り値用DS
        Dim OfficeInfoDs As New DataSet
        '　DataSet名称設定
        OfficeInfoDs.Tables.Add("OfficeInfo")
        '　戻り値
        Return OfficeInfoDs
    End Function
#End Region

#Region "Category更新処理"
    ''' <summary>
    ''' Replaces the whole category table with the rows of ds inside one transaction on a connection
    ''' this method creates, opens and disposes itself.
    ''' </summary>
    Public Sub CategoryUpdate(ByVal ds As DataSet)
        Dim con As SqlConnection
        Dim trans As SqlTransaction = Nothing

        Dim Category1 As Integer
        Dim Category2 As Integer
        Dim Category3 As Integer
        Dim CategoryName As String
        Dim SortNumber As Integer

        'コネクション生成
        con = Connection.Create("Pap05DB")

        ' Opening, beginning, deleting, inserting and committing all sit inside the Try, so a
        ' failure at any step reaches the rollback; trans stays Nothing until BeginTransaction
        ' succeeds, which is why Catch and Finally test it first.
        Try
            'データベース接続
            con.Open()
            'トランザクション時作
            trans = con.BeginTransaction()

            'M_CmmTodokedeCategoryInfo テーブルの全データを削除
            DelTodokedeCategoryInfo(con, trans)

            ' Only the first table of ds is read, and each row needs the columns Category1,
            ' Category2, Category3, CategoryName and SortNumber; a missing column throws and
            ' undoes the delete. A table with zero rows leaves M_CmmTodokedeCategoryInfo empty
            ' after the commit.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Category1 = NInt(ds.Tables(0).Rows(i).Item("Category1"))
                Category2 = NInt(ds.Tables(0).Rows(i).Item("Category2"))
                Category3 = NInt(ds.Tables(0).Rows(i).Item("Category3"))
                CategoryName = NStr(ds.Tables(0).Rows(i).Item("CategoryName"))
                SortNumber = NInt(ds.Tables(0).Rows(i).Item("SortNumber"))

                ' Every insert uses the same con and trans as the delete, so all of them commit or
                ' roll back together.
                AddCategoryInfo(Category1, Category2, Category3, CategoryName, SortNumber, con, trans)
            Next
            'コミット
            trans.Commit()

        Catch ex As Exception
            ' The rollback also undoes the delete, so after any failure the table keeps its
            ' earlier rows.
            If Not trans Is Nothing Then
                ' After the rollback the error is rethrown as a plain Exception whose message is
                ' ex.ToString(), so callers get the full text and stack trace but not the original
                ' exception type.
                trans.Rollback()
            End If
            'エラーをスロー
            Throw New Exception(ex.ToString)
        Finally
            '解放
            If Not trans Is Nothing Then
                ' Finally runs on success and failure alike, disposing the transaction after its
                ' Commit or Rollback and then the connection.
                trans.Dispose()
            End If
            If Not con Is Nothing Then
                con.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "AddCategoryInfo()"
    ''' <summary>
    ''' Inserts one category row on the caller's open connection and inside its transaction; it
    ''' returns nothing and ignores the ExecInsert result, so a failure shows only as an exception.
    ''' </summary>
    Public Sub AddCategoryInfo(ByVal Category1 As Integer, _
                                            ByVal Category2 As Integer, _
                                            ByVal Category3 As Integer, _
                                            ByVal CategoryName As String, _
                                            ByVal SortNumber As Integer, _
                                            ByVal con As SqlConnection, _
                                            ByVal tran As SqlTransaction)

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        Sql = New StringBuilder

        Sql.Append("INSERT ")
        Sql.Append("INTO ")
        Sql.Append("M_CmmTodokedeCategoryInfo ")
        Sql.Append("(Category1, ")
        Sql.Append("Category2, ")
        Sql.Append("Category3, ")
        Sql.Append("CategoryName, ")
        Sql.Append("SortNumber) ")
        Sql.Append("VALUES ")
        Sql.Append("(@Category1, ")
        Sql.Append("@Category2, ")
        Sql.Append("@Category3, ")
        Sql.Append("@CategoryName, ")
        Sql.Append("@SortNumber) ")

        SqlStr = Sql.ToString

        'パラメータコレクション設定
        ParaList.Add("@Category1", Category1)
        ParaList.Add("@Category2", Category2)
        ParaList.Add("@Category3", Category3)
        ParaList.Add("@CategoryName", CategoryName)
        ParaList.Add("@SortNumber", SortNumber)

        'ExecInsertメソッド実行
        ExecInsert(con, tran, SqlStr, ParaList, 0)
    End Sub
#End Region

#Region "Category情報の削除 -- 全データを削除"
    ''' <summary>
    ''' A DELETE with no WHERE empties the entire category table; run it only inside a transaction
    ''' that then re-inserts rows, as CategoryUpdate does, or the table stays empty.
    ''' </summary>
    Public Sub DelTodokedeCategoryInfo(ByVal con As SqlConnection, _
                                                    ByVal tran As SqlTransaction)

        Dim ParaList As New ParameterCollection
        Dim Sql As New System.Text.StringBuilder
        Dim SqlStr As String

        Sql.Append("DELETE ")
        Sql.Append("FROM ")
        Sql.Append("M_CmmTodokedeCategoryInfo ")

        SqlStr = Sql.ToString

        ExecDelete(con, tran, SqlStr, ParaList, 0)
    End Sub
#End Region

#Region "FormInfo更新処理"
    ''' <summary>
    ''' Replaces the whole form table with the rows of ds, following the same delete-then-insert
    ''' transaction pattern as CategoryUpdate.
    ''' </summary>
    Public Sub FormInfoUpdate(ByVal ds As DataSet)
        Dim con As SqlConnection
        Dim trans As SqlTransaction = Nothing

        Dim Category1 As Integer
        Dim Category2 As Integer
        Dim Category3 As Integer
        Dim TodokedeFormID As String
        Dim TodokedeFormName As String
        Dim TodokedePDFHelpName As String
        Dim TodokedeKisaiYoryoName As String
        Dim TodokedeReleaseDate As String
        Dim TodokedeShikibetsuFlug As String
        Dim TodokedeShinseiTaiouUmu As String
        Dim TodokedeXFTFileName As String

        'コネクション生成
        con = Connection.Create("Pap05DB")

        Try
            'データベース接続
            con.Open()
            'トランザクション時作
            trans = con.BeginTransaction()

            'M_CmmTodokedeFormInfo テーブルの全データを削除
            DelTodokedeFormInfo(con, trans)

            ' Reads only the first table of ds; each row must carry all eleven columns read below,
            ' and zero rows leave M_CmmTodokedeFormInfo empty after the commit.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Category1 = NInt(ds.Tables(0).Rows(i).Item("Category1"))
                Category2 = NInt(ds.Tables(0).Rows(i).Item("Category2"))
                Category3 = NInt(ds.Tables(0).Rows(i).Item("Category3"))
                TodokedeFormID = NStr(ds.Tables(0).Rows(i).Item("TodokedeFormID"))
                ' Form names are cut to their first 80 characters: a 100-character name is stored
                ' as characters 1 to 80, and a shorter one is stored unchanged.
                TodokedeFormName = Left((NStr(ds.Tables(0).Rows(i).Item("TodokedeFormName"))), 80)
                TodokedeXFTFileName = NStr(ds.Tables(0).Rows(i).Item("TodokedeXFTFileName"))
                TodokedePDFHelpName = NStr(ds.Tables(0).Rows(i).Item("TodokedePDFHelpName"))
                TodokedeKisaiYoryoName = NStr(ds.Tables(0).Rows(i).Item("TodokedeKisaiYoryoName"))
                ' Release date, flag and availability values are read as strings and passed to
                ' AddFormInfo as strings, not as typed values.
                TodokedeReleaseDate = NStr(ds.Tables(0).Rows(i).Item("TodokedeReleaseDate"))
                TodokedeShikibetsuFlug = NStr(ds.Tables(0).Rows(i).Item("TodokedeShikibetsuFlug"))
                TodokedeShinseiTaiouUmu = NStr(ds.Tables(0).Rows(i).Item("TodokedeShinseiTaiouUmu"))


                ' The XFT file name is passed before the PDF help name, following AddFormInfo's
                ' parameter order rather than the order the values were read in.
                AddFormInfo(Category1, Category2, Category3, TodokedeFormID, TodokedeFormName, TodokedeXFTFileName, TodokedePDFHelpName, _
                TodokedeKisaiYoryoName, TodokedeReleaseDate, TodokedeShikibetsuFlug, TodokedeShinseiTaiouUmu, con, trans)
            Next
            'コミット
            trans.Commit()

        Catch ex As Exception
            ' Rolling back here restores the deleted form rows before the error is rethrown.
            If Not trans Is Nothing Then
                trans.Rollback()
            End If
            'エラーをスロー
            Throw New Exception(ex.ToString)
        Finally
            '解放
            If Not trans Is Nothing Then
                trans.Dispose()
            End If
            If Not con Is Nothing Then
                con.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "AddFormInfo()"
    ''' <summary>
    ''' Inserts one form row inside the caller's transaction; the column list and the parameter
    ''' names correspond one to one, so a new column must be added in all three places.
    ''' </summary>
    Public Sub AddFormInfo(ByVal Category1 As Integer, _
                           ByVal Category2 As Integer, _
                           ByVal Category3 As Integer, _
                           ByVal TodokedeFormID As String, _
                           ByVal TodokedeFormName As String, _
                           ByVal TodokedeXFTFileName As String, _
                           ByVal TodokedePDFHelpName As String, _
                           ByVal TodokedeKisaiYoryoName As String, _
                           ByVal TodokedeReleaseDate As String, _
                           ByVal TodokedeShikibetsuFlug As String, _
                           ByVal TodokedeShinseiTaiouUmu As String, _
                           ByVal con As SqlConnection, _
                           ByVal tran As SqlTransaction)

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        Sql = New StringBuilder

        Sql.Append("INSERT ")
        Sql.Append("INTO ")
        Sql.Append("M_CmmTodokedeFormInfo ")
        Sql.Append("(Category1, ")
        Sql.Append("Category2, ")
        Sql.Append("Category3, ")
        Sql.Append("TodokedeFormID, ")
        Sql.Append("TodokedeFormName, ")
        Sql.Append("TodokedeXFTFileName, ")
        Sql.Append("TodokedePDFHelpName, ")
        Sql.Append("TodokedeKisaiYoryoName, ")
        Sql.Append("TodokedeReleaseDate, ")
        Sql.Append("TodokedeShikibetsuFlug, ")
        Sql.Append("TodokedeShinseiTaiouUmu) ")
        Sql.Append("VALUES ")
        Sql.Append("(@Category1, ")
        Sql.Append("@Category2, ")
        Sql.Append("@Category3, ")
        Sql.Append("@TodokedeFormID, ")
        Sql.Append("@TodokedeFormName, ")
        Sql.Append("@TodokedeXFTFileName, ")
        Sql.Append("@TodokedePDFHelpName, ")
        Sql.Append("@TodokedeKisaiYoryoName, ")
        Sql.Append("@TodokedeReleaseDate, ")
        Sql.Append("@TodokedeShikibetsuFlug, ")
        Sql.Append("@TodokedeShinseiTaiouUmu) ")

        SqlStr = Sql.ToString

        'パラメータコレクション設定
        ParaList.Add("@Category1", Category1)
        ParaList.Add("@Category2", Category2)
        ParaList.Add("@Category3", Category3)
        ParaList.Add("@TodokedeFormID", TodokedeFormID)
        ParaList.Add("@TodokedeFormName", TodokedeFormName)
        ParaList.Add("@TodokedeXFTFileName", TodokedeXFTFileName)
        ParaList.Add("@TodokedePDFHelpName", TodokedePDFHelpName)
        ParaList.Add("@TodokedeKisaiYoryoName", TodokedeKisaiYoryoName)
        ParaList.Add("@TodokedeReleaseDate", TodokedeReleaseDate)
        ParaList.Add("@TodokedeShikibetsuFlug", TodokedeShikibetsuFlug)
        ParaList.Add("@TodokedeShinseiTaiouUmu", TodokedeShinseiTaiouUmu)

        'ExecInsertメソッド実行
        ExecInsert(con, tran, SqlStr, ParaList, 0)
    End Sub
#End Region

#Region "FormInfo情報の削除 -- 全データを削除"
    ''' <summary>
    ''' Empties the whole form table; FormInfoUpdate calls it before re-inserting, inside the same
    ''' transaction.
    ''' </summary>
    Public Sub DelTodokedeFormInfo(ByVal con As SqlConnection, _
                                                    ByVal tran As SqlTransaction)

        Dim ParaList As New ParameterCollection
        Dim Sql As New System.Text.StringBuilder
        Dim SqlStr As String

        Sql.Append("DELETE ")
        Sql.Append("FROM ")
        Sql.Append("M_CmmTodokedeFormInfo ")

        SqlStr = Sql.ToString

        ExecDelete(con, tran, SqlStr, ParaList, 0)
    End Sub
#End Region

#Region "TagInfo更新処理"
    ''' <summary>
    ''' Reloads the whole tag table from a tab-separated file under the user's application-data
    ''' folder, inside one transaction, and deletes the file after a successful commit.
    ''' </summary>
    Public Sub TagInfoUpdate()
        Dim trans As SqlTransaction = Nothing

        Dim TodokedeFormID As String
        Dim TodokedeFormTagName As String
        Dim ePAPMasterName As String
        Dim ePAPFieldName As String
        Dim ePAPFieldAttribute As Integer
        Dim ePAPFieldAttribute2 As String
        Dim TodokedeFormTagAddInfo As String

        Dim strBufLine As String
        Dim file As String

        'タグ情報ファイル読込
        file = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\JalnorexSoftware\ePAP\Temp\TagInfo.txt"
        ' The file is read as Shift_JIS; a missing file throws here, before any connection is
        ' created or any row deleted.
        Dim sr As New System.IO.StreamReader(file, System.Text.Encoding.GetEncoding("Shift_JIS"))

        'コネクション生成
        Dim con As SqlConnection = Connection.Create("Pap05DB")

        Try
            'データベース接続
            con.Open()
            'トランザクション時作
            trans = con.BeginTransaction()

            'M_CmmTodokedeFormTagInfo テーブルの全データを削除
            DelTodokedeFormTagInfo(con, trans)

            ' Peek returns -1 at end of file, so the loop runs once for each remaining line.
            Do While (sr.Peek() > -1)
                strBufLine = sr.ReadLine()

                ' Each line is split on tabs and needs at least seven fields; a blank or short
                ' line throws when a missing field is read, which rolls back the whole import, and
                ' fields beyond the seventh are ignored.
                Dim strLine() As String = strBufLine.Split(vbTab)

                TodokedeFormID = strLine(0)
                TodokedeFormTagName = strLine(1)
                ePAPMasterName = strLine(2)
                ePAPFieldName = strLine(3)
                ' The fifth field must convert with CInt: '3' gives 3, while text such as 'abc'
                ' throws and triggers the rollback.
                ePAPFieldAttribute = CInt(strLine(4))
                ePAPFieldAttribute2 = strLine(5)
                TodokedeFormTagAddInfo = strLine(6)


                AddTodokedeFormTagInfo(TodokedeFormID, TodokedeFormTagName, ePAPMasterName, ePAPFieldName, _
                ePAPFieldAttribute, ePAPFieldAttribute2, TodokedeFormTagAddInfo, con, trans)
            Loop

            'コミット
            trans.Commit()

        Catch ex As Exception
            sr.Close()
            ' The rollback restores the tag rows deleted at the start, so a failed import leaves
            ' the previous tags in place.
            If Not trans Is Nothing Then
                trans.Rollback()
            End If
            'エラーをスロー
            Throw New Exception(ex.ToString)

        Finally
            '解放
            If Not trans Is Nothing Then
                trans.Dispose()
            End If
            ' Because the Catch rethrows, the close and file delete after End Try run only once
            ' the commit has succeeded, so a failed import leaves TagInfo.txt where it was.
            If Not con Is Nothing Then
                con.Dispose()
            End If
        End Try

        'ファイルクローズ
        sr.Close()
        'ファイル削除
        System.IO.File.Delete(file)
    End Sub
#End Region


#Region "TodokedeFormTagInfo情報の削除 -- 全データを削除"
    ''' <summary>
    ''' Empties the whole tag table; TagInfoUpdate calls it on its own transaction before
    ''' re-inserting the lines of the file.
    ''' </summary>
    Public Sub DelTodokedeFormTagInfo(ByVal con As SqlConnection, _
                                                    ByVal tran As SqlTransaction)

        Dim ParaList As New ParameterCollection
        Dim Sql As New System.Text.StringBuilder
        Dim SqlStr As String

        Sql.Append("DELETE ")
        Sql.Append("FROM ")
        Sql.Append("M_CmmTodokedeFormTaginfo ")

        SqlStr = Sql.ToString

        ExecDelete(con, tran, SqlStr, ParaList, 0)
    End Sub
#End Region

#Region "DBへのTodokedeFormTagInfo追加 -- AddTodokedeFormTagInfo()"
    ''' <summary>
    ''' Same INSERT as AddTodokedeTagInfo but on the caller's connection and transaction, so each
    ''' row belongs to the surrounding import and is undone with it.
    ''' </summary>
    Public Sub AddTodokedeFormTagInfo(ByVal TodokedeFormID As String, _
                                                 ByVal TodokedeFormTagName As String, _
                                                 ByVal ePAPMasterName As String, _
                                                 ByVal ePAPFieldName As String, _
                                                 ByVal ePAPFieldAttribute As Integer, _
                                                 ByVal ePAPFieldAttribute2 As String, _
                                                 ByVal TodokedeFormTagAddInfo As String, _
                                                 ByVal con As SqlConnection, _
                                                 ByVal tran As SqlTransaction)

        Dim ParaList As New ParameterCollection
        Dim Sql As System.Text.StringBuilder
        Dim SqlStr As String

        Sql = New StringBuilder

        Sql.Append("INSERT ")
        Sql.Append("INTO ")
        Sql.Append("M_CmmTodokedeFormTaginfo ")
        Sql.Append("(TodokedeFormID, ")
        Sql.Append("TodokedeFormTagName, ")
        Sql.Append("ePAPMasterName, ")
        Sql.Append("ePAPFieldName, ")
        Sql.Append("ePAPFieldAttribute, ")
        Sql.Append("ePAPFieldAttribute2, ")
        Sql.Append("TodokedeFormTagAddInfo) ")
        Sql.Append("VALUES ")
        Sql.Append("(@TodokedeFormID, ")
        Sql.Append("@TodokedeFormTagName, ")
        Sql.Append("@ePAPMasterName, ")
        Sql.Append("@ePAPFieldName, ")
        Sql.Append("@ePAPFieldAttribute, ")
        Sql.Append("@ePAPFieldAttribute2, ")
        Sql.Append("@TodokedeFormTagAddInfo) ")

        SqlStr = Sql.ToString

        'パラメータコレクション設定
        ParaList.Add("@TodokedeFormID", TodokedeFormID)
        ParaList.Add("@TodokedeFormTagName", TodokedeFormTagName)
        ParaList.Add("@ePAPMasterName", ePAPMasterName)
        ParaList.Add("@ePAPFieldName", ePAPFieldName)
        ParaList.Add("@ePAPFieldAttribute", ePAPFieldAttribute)
        ParaList.Add("@ePAPFieldAttribute2", ePAPFieldAttribute2)
        ParaList.Add("@TodokedeFormTagAddInfo", TodokedeFormTagAddInfo)

        'ExecInsertメソッド実行
        ExecInsert(con, tran, SqlStr, ParaList, 0)
    End Sub
#End Region

#Region "FormUpdateInfo取得処理 -- GetTodokedeFormUpdateInfo()"
    Public Function GetTodokedeFormUpdateInfo(Optional ByVal con As SqlConnection = Nothing, _
                                              Optional ByVal trans As SqlTransaction = Nothing, _
                                              Optional ByVal DataVersion As Integer = 0) As DataSet
        Dim ParaList As New ParameterCollection
        Dim Sql As StringBuilder
        Dim SqlStr As String

        'SQL文の作成
        Sql = New StringBuilder

        Sql.Append("SELECT TodokedeFormUpdate ")
        Sql.Append("from   M_CmmTodokedeFormUpdateinfo ")

        SqlStr = Sql.ToString

        '戻り値用DS

        If con Is Nothing Then
            'コネクションを生成（接続文字でデータベースに接続）
            Return ExecSelect(SqlStr, ParaList, AddressOf TodokedeFormUpdateInfo, DataVersion)
        Else
            'コネクションを生成（既にあるコネクションを使用）
            Return ExecSelect(con, trans, SqlStr, ParaList, AddressOf TodokedeFormUpdateInfo, DataVersion)
        End If
    End Function
#End Region


#Region "取得21 -- TodokedeFormUpdateInfo"
    ''' <summary>
    ''' Factory for the form-update query, creating one empty table named FormUpdateInfo.
    ''' </summary>
    Private Function TodokedeFormUpdateInfo() As DataSet
        '戻り値用DS
        Dim FormUpdateDs As New DataSet
        '　DataSet名称設定
        FormUpdateDs.Tables.Add("FormUpdateInfo")

        Return FormUpdateDs
    End Function
#End Region

#Region "更新 -- SetTodokedeFormUpdateInfo()"
    Public Function SetTodokedeFormUpdateInfo(ByVal TodokedeFormUpdate As String, _
                                              Optional ByVal con As SqlConnection = Nothing, _
                                              Optional ByVal trans As SqlTransaction = Nothing, _
                                              Optional ByVal DataVersion As Integer = 0) As Integer

        Dim ParaList As New ParameterCollection
        Dim Sql As StringBuilder
        Dim SqlStr As String


        Sql = New StringBuilder
        Sql.Append("UPDATE M_CmmTodokedeFormUpdateinfo ")
        ' With no WHERE clause, every row of the table gets the new value; on an empty table
        ' nothing changes, and AddTodokedeFormUpdateInfo is the method that inserts a row.
        Sql.Append("SET TodokedeFormUpdate = @TodokedeFormUpdate ")

        SqlStr = Sql.ToString

        ParaList.Add("@TodokedeFormUpdate", TodokedeFormUpdate)

        If con Is Nothing Then
            Return ExecUpdate(SqlStr, ParaList, DataVersion)
        Else
            Return ExecUpdate(con, trans, SqlStr, ParaList, DataVersion)
        End If
    End Function
#End Region

#Region "Form更新設定追加処理 -- AddTodokedeFormUpdateInfo()"
    ''' <summary>
    ''' Inserts another row rather than replacing one: after two calls the select returns two rows
    ''' until SetTodokedeFormUpdateInfo gives them all one value. It uses the no-connection
    ''' ExecInsert with DataVersion 0.
    ''' </summary>
    Public Function AddTodokedeFormUpdateInfo(ByVal TodokedeFormUpdate As String) As Integer

        Dim ParaList As New ParameterCollection
        Dim Sql As New System.Text.StringBuilder
        Dim SqlStr As String

        Sql.Append("INSERT ")
        Sql.Append("INTO ")
        Sql.Append("M_CmmTodokedeFormUpdateinfo ")
        Sql.Append("(TodokedeFormUpdate) ")
        Sql.Append("VALUES ")
        Sql.Append("(@TodokedeFormUpdate) ")

        SqlStr = Sql.ToString

        'パラメータコレクション設定
        ParaList.Add("@TodokedeFormUpdate", TodokedeFormUpdate)

        'ExecInsertメソッド実行
        Return ExecInsert(SqlStr, ParaList, 0)
    End Function
#End Region

End Class
