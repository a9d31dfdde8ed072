' Reads and updates rows of the M_CmmKomonsakiInfo client master for the backup feature, and every
' statement is scoped by JimushoID. The data methods share one pattern: they build SQL text and a
' DacBase.ParameterCollection, then call the inherited ExecSelect or ExecUpdate. They use the
' overload that takes the caller's connection and transaction when one is passed, and the overload
' without them otherwise. The backup queries filter by client ID, by fiscal-year start or by both.
' They take their WHERE fragments from SetSqlWhere (zero-based placeholders) or from
' PubFuncKMNAndNEN and PubFuncKMNOrNEN (one-based placeholders), so the parameter names added must
' match the generator used.
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Imports System.Text

Imports Jalnorex.Ixvorio.Backup.Data


''' <summary>
''' Data-access class over M_CmmKomonsakiInfo that keeps no state besides the two SQL text fields,
''' so each method builds its own statement and parameters per call.
''' </summary>
<ClassVersionAttribute("10.2.0")> _
Public Class CmmKomonsakiInfoDac
    Inherits DacBase


    Private Const SQL_SELECT_KOMONSAKIINFOJIMUSHOCONTROL As String = _
     " select  JimushoID ,NaibuID ,KomonsakiID ,KomonsakiName ,HojinKojinKbn ,FukushaKbn ,ShuseishinkokuKbn ,FukusuJigyoKbn ,ParentKbn ,ParentNaibuID ,ZennenNaibuID ,GroupID ,HyojiName ,KomonsakiNameFurigana ,Kensakukey ,FromJigyoNendo ,ToJigyoNendo ,Yago ,YagoFurigana ,ZipCode ,Address1 ,Address2 ,AddressFurigana1 ,AddressFurigana2 ,Tel1 ,Tel2 ,Fax ,DaihyoshaName ,DaihyoshaNameFurigana ,DaihyoshaZipCode ,DaihyoshaAddress1 ,DaihyoshaAddress2 ,DaihyoshaAddressFurigana1 ,DaihyoshaAddressFurigana2 ,DaihyoshaTel ,DaihyoshaKeitaiTel ,JigyoShumoku ,HomePageAddress ,MailAddress ,KanyoZeirishi ,KanyoZeirishiTel ,TantoshaID1 ,TantoshaName1 ,TantoshaID2 ,TantoshaName2 ,TantoshaID3 ,TantoshaName3 ,KanyoStartDate ,KanyoEndDate ,SetsuritsuDate ,Kisu ,FromKazeiKikan ,ToKazeiKikan ,ShimebiMonth ,ShimebiDay ,JigyoTsukisu ,Shihonkin ,ShihonTsumitatekin ,HakkoKabusu ,HakkozumiKabusu ,Todofuken ,TeishutsusakiZeimushoCode ,TeishutsusakiZeimushoName ,SeiriCode ,TodofukenZeiJimushoCode ,TodofukenZeiJimushoName ,ShikuchosonYakubaCode ,ShikuchosonYakubaName ,AoiroShinkokuKbn ,KazeiKbn ,ShohizeiShoriHoho ,ShirekojoAnbunKbn ,ShohizeigakuHasuShori ,JigyobunruiKbn ,JigyoKbn1 ,JigyoName1 ,JigyoKbn2 ,JigyoName2 ,JigyoKbn3 ,JigyoName3 ,JigyoKbn4 ,JigyoName4 ,JigyoKbn5 ,JigyoName5 ,ItemName1 ,ItemNaiyo1 ,ItemName2 ,ItemNaiyo2 ,ItemName3 ,ItemNaiyo3 ,ItemName4 ,ItemNaiyo4 ,ItemName5 ,ItemNaiyo5 ,ItemName6 ,ItemNaiyo6 ,NewYearsDayAddress1 ,NewYearsDayAddress2 ,ShinkokushoShuruiKbn ,AoiroSpecialKojoKbn ,Birthday ,Seibetsu ,SetainushiName ,Tsudukigara ,KanyuGroupName ,ShinkokushoSofuKbn ,Zeirishiho30Jo ,Zeirishiho33Jo2 ,RowVersion ,LastUpdateUserID ,LastUpdateTime from m_cmmkomonsakiinfo  where jimushoid = @jimushoid "

    Private SQL_SELECTKOMONSAKI_MAIN As String = _
        "SELECT KomonsakiID, NaibuID, KomonsakiName, HojinKojinKbn, " & _
        "KensakuKey, FromJigyoNendo, ToJigyoNendo " & _
        "FROM M_CmmKomonsakiInfo " & _
        "WHERE JimushoID = @jimushoid "


    ''' <summary>
    ''' Reader converter that yields the first column as a string, or DBNull when the reader has no
    ''' rows or the value is null; GetString throws if the column is not a string type.
    ''' </summary>
    Private Function GetUserNameConverter(ByVal obj As SqlClient.SqlDataReader) As Object
        If Not obj.HasRows Then Return DBNull.Value
        If IsDBNull(obj(0)) Then Return DBNull.Value
        Return obj.GetString(0)
    End Function

#Region "顧問先基本情報の取得処理"
    ''' <summary>
    ''' 顧問先基本情報の取得
    ''' </summary>
    ''' <param name="jimushoid">    会計事務所ID</param>
    ''' <param name="con">          [Optional]データベースコネクション</param>
    ''' <param name="trans">        [Optional]データベーストランザクション</param>
    Public Function GetKomonsakiInfoJimushoID(ByVal jimushoid As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As CmmKomonsakiInfoData
        ' Returns a CmmKomonsakiInfoData whose CmmKomonsakiInfoDataDs holds the client rows of the
        ' office for all fiscal years, with no ordering or row limit applied.
        Dim Data As New CmmKomonsakiInfoData
        Dim sql As String
        Dim Params As DacBase.ParameterCollection = Nothing


        Params = New DacBase.ParameterCollection()

        sql = SQL_SELECT_KOMONSAKIINFOJIMUSHOCONTROL
        Params.Add("@jimushoid", jimushoid)
        Try

            ' With no connection the overload without connection arguments is used; otherwise the
            ' query runs on the caller's connection and transaction, so it can take part in that
            ' transaction.
            If con Is Nothing Then
                Data.CmmKomonsakiInfoDataDs = ExecSelect(sql, Params, AddressOf KomonsakiInfoConverter, DataVersion)
            Else
                Data.CmmKomonsakiInfoDataDs = ExecSelect(con, trans, sql, Params, AddressOf KomonsakiInfoConverter, DataVersion)
            End If
        Catch sqle As SqlClient.SqlException
            Throw sqle
        Catch e As Exception
            Throw e
        End Try
        Return Data
    End Function

#End Region
#Region "顧問先基本情報の取得処理"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  顧問先情報を取得する
    ''' </summary>
    ''' <version>7.3.0 修正 2017/11/22 検索条件に関するSQL修正</version>
    ''' -----------------------------------------------------------------------------
    Public Function GetKomonsakiInfoBackup(ByVal ArgJimushoId As String, _
                                             ByVal ArgKmnID() As String, _
                                             ByVal ArgNendo() As String, _
                                             Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                             Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
                                             Optional ByVal DataVersion As Integer = 0) As DataSet

        Dim i As Integer
        Dim sb As StringBuilder
        Dim Params As DacBase.ParameterCollection = Nothing
        Dim ds As DataSet

        sb = New StringBuilder()
        Params = New DacBase.ParameterCollection()

        ' Only element 0 of each array is tested for the sentinels すべて and 最新年度, so both arrays
        ' need at least one element, and the remaining elements are always treated as values.
        Try
            sb.Append("SELECT KomonsakiID, NaibuID, KomonsakiName, HojinKojinKbn, ")
            sb.Append("KensakuKey, FromJigyoNendo, ToJigyoNendo, ")
            sb.Append("ParentKbn, ParentNaibuID, ZennenNaibuID, GroupID ")
            sb.Append("FROM M_CmmKomonsakiInfo WHERE JimushoID = @jimushoid ")
            Params.Add("@jimushoid", ArgJimushoId)
            If Trim(ArgKmnID(0)) <> "すべて" Then
                ' Specific clients with specific years: each client is paired with the year at the
                ' same index, giving (KomonsakiID = @KomonsakiID0 AND FromJigyoNendo =
                ' @FromJigyoNendo0) OR .... The placeholder count comes from ArgKmnID, but the
                ' loop runs over ArgNendo, so the two arrays are expected to have the same length.
                If Trim(ArgNendo(0)) <> "すべて" AndAlso Trim(ArgNendo(0)) <> "最新年度" Then
                    sb.Append(" AND ")
                    sb.Append(SetSqlWhere(ArgKmnID.Length, 0))
                    For i = 0 To ArgNendo.Length - 1
                        Params.Add("@KomonsakiID" & i, ArgKmnID(i))
                        ' CDate turns each year string into a date; a string that is not a date
                        ' throws, and the catch blocks below pass the exception on.
                        Params.Add("@FromJigyoNendo" & i, CDate(ArgNendo(i)))
                    Next
                Else
                    ' Specific clients with all years or the latest year: only an ID list is
                    ' applied. For example, two IDs give ' AND KomonsakiID
                    ' IN(@KomonsakiID0,@KomonsakiID1)', and every fiscal year of those clients is
                    ' returned.
                    sb.Append(" AND KomonsakiID")
                    sb.Append(SetSqlWhere(ArgKmnID.Length, 1))
                    For i = 0 To ArgKmnID.Length - 1
                        Params.Add("@KomonsakiID" & i, ArgKmnID(i))
                    Next
                End If
            Else
                ' All clients: when specific years are given, the rows are filtered on
                ' FromJigyoNendo IN(...); with すべて or 最新年度 no condition is added, and every row of
                ' the office is returned.
                If Trim(ArgNendo(0)) <> "すべて" AndAlso Trim(ArgNendo(0)) <> "最新年度" Then
                    sb.Append(" AND FromJigyoNendo ")
                    sb.Append(SetSqlWhere(ArgNendo.Length, 2))
                    For i = 0 To ArgNendo.Length - 1
                        Params.Add("@FromJigyoNendo" & i, CDate(ArgNendo(i)))
                    Next
                End If
            End If
            ' Ordering by client and then by descending year start puts each client's newest
            ' fiscal year first.
            sb.Append(" ORDER BY KomonsakiID ASC, FromJigyoNendo DESC")

            If con Is Nothing Then
                ds = ExecSelect(sb.ToString(), Params, AddressOf KomonsakiInfoConverter, DataVersion)
            Else
                ds = ExecSelect(con, trans, sb.ToString(), Params, AddressOf KomonsakiInfoConverter, DataVersion)
            End If
            Return ds
        Catch sqle As SqlClient.SqlException
            Throw sqle
        Catch e As Exception
            Throw e
        Finally
            sb = Nothing
            Params = Nothing
        End Try
    End Function
#End Region

#Region "複数行並べる時のSQL生成"

    Public Function PubFuncKMNAndNEN(ByVal ArgStrKomonsakiID() As String, _
                                     ByVal ArgStrNendo() As String) As String
        Dim i As Integer
        Dim ReStr As String
        Try

            ' ReStr starts as Nothing, which VB concatenation treats as empty; an empty array
            ' skips the loop, and the method returns Nothing.
            For i = 0 To ArgStrKomonsakiID.Length - 1
                If i = 0 Then
                    ReStr &= " ( "
                Else
                    ReStr &= " OR "
                End If
                ReStr &= "(KomonsakiID = @KomonsakiID" & CStr(i + 1)
                ReStr &= " AND FromJigyoNendo = @FromJigyoNendo" & CStr(i + 1) & ")"
                ' The closing parenthesis is appended only after the last pair, so it closes the
                ' group opened at i = 0.
                If i = ArgStrKomonsakiID.Length - 1 Then
                    ReStr &= ")"
                End If
            Next

            Return ReStr
        Catch e As Exception
            Throw e
        End Try
    End Function

#End Region

#Region "複数行並べる時のSQL生成"

    Public Function PubFuncKMNOrNEN(ByVal ArgStrKMNINF() As String) As Object
        Dim i As Integer
        Dim ReStr As String
        Try
            ReStr &= " IN("
            For i = 0 To ArgStrKMNINF.Length - 1
                ReStr &= "@FromJigyoNendo" & CStr(i + 1)
                If i = ArgStrKMNINF.Length - 1 Then
                    ReStr &= ")"
                Else
                    ReStr &= ","
                End If
            Next

            Return ReStr
        Catch e As Exception
            Throw e
        End Try
    End Function

#End Region

#Region "where区への項目値の設定"
    ''' <summary>
    ''' 検索条件・処理区分に従ってSQLのWHERE句を生成する
    ''' </summary>
    ''' <param name="ArgItemCnt">WHERE句の項目数（値はキーコードの配列長）</param>
    ''' <param name="ArgShoriKbn">処理区分(0:顧問先ID＆年度 1:顧問先ID 2:年度)</param>
    ''' <returns>生成したWHERE句</returns>
    Public Function SetSqlWhere(ByVal ArgItemCnt As Integer, ByVal ArgShoriKbn As Integer) As String
        ' Builds the WHERE fragment with zero-based placeholders for GetKomonsakiInfoBackup. For
        ' two items, kind 0 gives '((KomonsakiID = @KomonsakiID0 AND FromJigyoNendo =
        ' @FromJigyoNendo0) OR (KomonsakiID = @KomonsakiID1 AND FromJigyoNendo =
        ' @FromJigyoNendo1))'. Kinds 1 and 2 give ' IN(@KomonsakiID0,@KomonsakiID1)' or the same
        ' with @FromJigyoNendo, and the caller writes the column name in front.
        Dim i As Integer
        Dim sb As StringBuilder
        sb = New StringBuilder()
        Try
            For i = 0 To ArgItemCnt - 1
                Select Case ArgShoriKbn
                    Case 0
                        If i = 0 Then
                            sb.Append("(")
                        Else
                            sb.Append(" OR ")
                        End If
                        sb.Append("(KomonsakiID = @KomonsakiID")
                        sb.Append(CStr(i))
                        sb.Append(" AND ")
                        sb.Append("FromJigyoNendo = @FromJigyoNendo")
                        sb.Append(CStr(i))
                        sb.Append(")")
                    Case 1
                        If i = 0 Then
                            sb.Append(" IN(")
                        Else
                            sb.Append(",")
                        End If
                        sb.Append("@KomonsakiID")
                        sb.Append(CStr(i))
                    Case 2
                        If i = 0 Then
                            sb.Append(" IN(")
                        Else
                            sb.Append(",")
                        End If
                        sb.Append("@FromJigyoNendo")
                        sb.Append(CStr(i))
                End Select
            Next
            ' The final ')' closes the group or list opened at i = 0 for every kind; with
            ' ArgItemCnt 0, or a kind other than 0, 1 or 2, the result is just ')'.
            Return sb.Append(")").ToString

        Catch e As Exception
            Throw e
        Finally
            sb = Nothing
        End Try
    End Function

#End Region

#Region "自動バックアップ用　顧問先DB存在チェック"

    ''' <summary>
    ''' Reports whether the office has a client row with this NaibuID. ExecSelect with
    ''' GetNaibuIDConverter yields an ArrayList here: a non-empty list means True, and an empty or
    ''' Nothing list ends in False.
    ''' </summary>
    Public Function IsKomonsakiDBExists(ByVal JimushoID As String, ByVal NaibuID As Integer, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Boolean
        Dim Params As New DacBase.ParameterCollection
        Dim sql As String
        Dim rows As ArrayList

        sql = "SELECT NaibuID FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"

        Params.Add("@JimushoID", JimushoID)
        Params.Add("@NaibuID", NaibuID)

        Try
            If con Is Nothing Then
                rows = ExecSelect(sql, Params, AddressOf GetNaibuIDConverter, 0)
            Else
                rows = ExecSelect(con, trans, sql, Params, AddressOf GetNaibuIDConverter, DataVersion)
            End If

            If Not rows Is Nothing Then
                If rows.Count > 0 Then Return True
                Return False
            End If
        Catch e As Exception
            Throw e
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reader converter for the existence check that yields NaibuID as Int32, or DBNull when the
    ''' reader has no rows or the column is null.
    ''' </summary>
    Private Function GetNaibuIDConverter(ByVal obj As SqlClient.SqlDataReader) As Object
        If Not obj.HasRows Then Return DBNull.Value
        If IsDBNull(obj(0)) Then Return DBNull.Value
        Return obj.GetInt32(0)
    End Function

#End Region

#Region "前年度内部ID，親子関係情報の更新"
    ''' <summary>
    ''' 前年度内部ID，親子関係情報の更新
    ''' </summary>
    ''' <param name="ArgStrJimushoId">事務所ＩＤ</param>
    ''' <param name="ArgStrParentKbn">親顧問先区分：0:親､1:子</param>
    ''' <param name="ArgStrParentNaibuID">親会計年度内部ID</param>
    ''' <param name="ArgStrFukusuJigyoKbn">複数事業所区分:0:通常 1:複数事業所</param>
    ''' <param name="ArgStrGroupID">グループID</param>
    ''' <param name="ArgStrKomonsakiID">顧問先ID</param>
    ''' <param name="ArgStrNendo">事業年度</param>
    ''' <param name="ArgObjSqlConnection">コネクション</param>
    ''' <param name="ArgObjSqlTransaction">トランザクション</param>
    Public Function PubFuncUpdateParentChild(ByVal ArgStrJimushoId As String, _
                                              ByVal ArgStrParentKbn As String, _
                                              ByVal ArgStrParentNaibuID As String, _
                                              ByVal ArgStrFukusuJigyoKbn As String, _
                                              ByVal ArgStrGroupID As String, _
                                              ByVal ArgStrKomonsakiID As String, _
                                              ByVal ArgStrNendo As String, _
                                              Optional ByVal ArgObjSqlConnection As SqlClient.SqlConnection = Nothing, _
                                              Optional ByVal ArgObjSqlTransaction As SqlClient.SqlTransaction = Nothing, _
                                              Optional ByVal ArgIntDataVersion As Integer = 0) As String
        ' Each of the four values follows the same rule. A blank value after Trim leaves its
        ' column unchanged, the literal text Null writes SQL NULL, and anything else is bound as a
        ' parameter. At least one of them must be non-blank, or the SET clause has no assignment.
        Dim Params As DacBase.ParameterCollection = New DacBase.ParameterCollection()
        Dim SqlParams As DacBase.ParameterCollection
        Dim sql As String
        Try
            SqlParams = New DacBase.ParameterCollection()
            ' Every assignment is appended with a leading ', ', and the Replace below strips the
            ' comma before the first one. For ParentKbn '1' and GroupID 'Null' with the other two
            ' blank, the statement becomes 'UPDATE  M_CmmKomonsakiInfo SET ParentKbn = @ParentKbn,
            ' GroupID = Null WHERE ...'.
            sql = "UPDATE  M_CmmKomonsakiInfo SET "
            If Trim(ArgStrParentKbn) <> "" Then
                If ArgStrParentKbn = "Null" Then
                    sql &= ", ParentKbn = Null"
                Else
                    sql &= ", ParentKbn = @ParentKbn"
                    SqlParams.Add("@ParentKbn", ArgStrParentKbn)
                End If
            End If
            If Trim(ArgStrParentNaibuID) <> "" Then
                If ArgStrParentNaibuID = "Null" Then
                    sql &= ", ParentNaibuID = Null"
                Else
                    sql &= ", ParentNaibuID = @ParentNaibuID"
                    SqlParams.Add("@ParentNaibuID", ArgStrParentNaibuID)
                End If
            End If
            If Trim(ArgStrFukusuJigyoKbn) <> "" Then
                If ArgStrFukusuJigyoKbn = "Null" Then
                    sql &= ", FukusuJigyoKbn = Null"
                Else
                    sql &= ", FukusuJigyoKbn = @FukusuJigyoKbn"
                    SqlParams.Add("@FukusuJigyoKbn", ArgStrFukusuJigyoKbn)
                End If
            End If
            If Trim(ArgStrGroupID) <> "" Then
                If ArgStrGroupID = "Null" Then
                    sql &= ", GroupID = Null"
                ElseIf Trim(ArgStrGroupID) <> "" Then
                    sql &= ", GroupID = @GroupID"
                    SqlParams.Add("@GroupID", ArgStrGroupID)
                End If
            End If
            sql = sql.Replace("SET , ", "SET ")
            ' Only the row identified by office, client ID and fiscal-year start is updated. CDate
            ' throws for a year string that is not a date, and it does so before any SQL runs.
            sql &= " WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID AND FromJigyoNendo = @FromJigyoNendo"
            SqlParams.Add("@JimushoID", ArgStrJimushoId)
            SqlParams.Add("@KomonsakiID", ArgStrKomonsakiID)
            SqlParams.Add("@FromJigyoNendo", CDate(ArgStrNendo))
            If ArgObjSqlConnection Is Nothing Then
                ExecUpdate(sql, SqlParams, 0)
            Else
                ExecUpdate(ArgObjSqlConnection, ArgObjSqlTransaction, sql, SqlParams, 0)
            End If

        Catch sqle As SqlClient.SqlException
            Throw sqle
        Catch e As Exception
            Throw e
        End Try
    End Function
#End Region

#Region "前年度内部IDの設定"
    ''' <summary>
    ''' 前年度内部IDの更新
    ''' </summary>
    ''' <param name="ArgStrJimushoId">事務所ID</param>
    ''' <param name="ArgStrNaibuID">内部ID</param>
    ''' <param name="ArgStrKomonsakiID">顧問先ID</param>
    ''' <param name="ArgStrZenFromNendo">前年度の変更前年度</param>
    ''' <param name="ArgStrZenToNendo">前年度の変更前年度</param>
    ''' <param name="ArgObjSqlConnection">コネクション</param>
    ''' <param name="ArgObjSqlTransaction">トランザクション</param>
    Public Function PubFuncUpdateZennenNaibuID(ByVal ArgStrJimushoId As String, _
                                                ByVal ArgStrNaibuID As String, _
                                                ByVal ArgStrKomonsakiID As String, _
                                                ByVal ArgStrZenFromNendo As String, _
                                                ByVal ArgStrZenToNendo As String, _
                                                Optional ByVal ArgObjSqlConnection As SqlClient.SqlConnection = Nothing, _
                                                Optional ByVal ArgObjSqlTransaction As SqlClient.SqlTransaction = Nothing, _
                                                Optional ByVal ArgIntDataVersion As Integer = 0) As String
        ' One collection serves both statements: @JimushoID is added once here, and the lookup
        ' parameters are still in it when the UPDATE runs.
        Dim Params As DacBase.ParameterCollection = New DacBase.ParameterCollection()
        Dim ZenDS As DataSet
        Dim sql As String
        Dim ZenRows() As DataRow
        Dim ZennenNaibuID As String = ""

        Try
            Params.Add("@JimushoID", ArgStrJimushoId)
            '顧問先が新規ではない場合で、前年度の変更前年度が有る場合は、前年度の内部IDを取得
            If Trim(ArgStrZenFromNendo) <> "" And Trim(ArgStrZenToNendo) <> "" Then
                ' The previous year is found by an exact match on its start and end dates for the
                ' same client, so the caller must pass that year's exact range.
                sql = "SELECT NaibuID FROM M_CmmKomonsakiInfo " & _
                    "WHERE JimushoID = @JimushoID   " & _
                    "AND KomonsakiID = @KomonsakiID   " & _
                    "AND FromJigyoNendo = @FromJigyoNendo  " & _
                    "AND ToJigyoNendo = @ToJigyoNendo"

                Params.Add("@KomonsakiID", ArgStrKomonsakiID)
                Params.Add("@FromJigyoNendo", CDate(ArgStrZenFromNendo))
                Params.Add("@ToJigyoNendo", CDate(ArgStrZenToNendo))
                If ArgObjSqlConnection Is Nothing Then
                    ZenDS = ExecSelect(sql, Params, AddressOf KomonsakiInfoConverter, ArgIntDataVersion)
                Else
                    ZenDS = ExecSelect(ArgObjSqlConnection, ArgObjSqlTransaction, sql, Params, AddressOf KomonsakiInfoConverter, ArgIntDataVersion)
                End If
                ZenRows = ZenDS.Tables(0).Select
                If Not ZenRows Is Nothing And ZenRows.Length > 0 Then
                    ' Only the first matching row is used, and its NaibuID is converted to a
                    ' string implicitly.
                    ZennenNaibuID = ZenRows(0)("NaibuID")
                End If
            End If

            '前年度内部IDが来れば、それをセット
            sql = "UPDATE  M_CmmKomonsakiInfo SET ZennenNaibuID = @ZennenNaibuID WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID"
            ' A blank ID becomes DBNull so that the column is cleared rather than set to an empty
            ' string; the UPDATE finds its target row by NaibuID alone within the office.
            If Trim(ZennenNaibuID) = "" Then
                Params.Add("@ZennenNaibuID", DBNull.Value)
            Else
                Params.Add("@ZennenNaibuID", ZennenNaibuID)
            End If
            Params.Add("@NaibuID", ArgStrNaibuID)
            If ArgObjSqlConnection Is Nothing Then
                ExecUpdate(sql, Params, 0)
            Else
                ExecUpdate(ArgObjSqlConnection, ArgObjSqlTransaction, sql, Params, 0)
            End If
        Catch sqle As SqlClient.SqlException
            Throw sqle
        Catch e As Exception
            Throw e
        End Try
    End Function
#End Region

#Region "前年度内部IDの設定-クエリー化"
    ''' <summary>
    ''' 前年度内部IDの設定-クエリー化
    ''' </summary>
    ''' <param name="JimushoID">事務所ID</param>
    ''' <param name="NaibuID">内部ID</param>
    ''' <param name="SqlConnection">[Optional]データベースコネクション</param>
    ''' <param name="SqlTransaction">[Optional]データベーストランザクション</param>
    ''' <param name="DataVersion">[Optional]データバージョン</param>
    Public Function UpdateZennenNaibuID(ByVal JimushoID As String, _
                                        ByVal NaibuID As Integer, _
                                        Optional ByVal SqlConnection As SqlClient.SqlConnection = Nothing, _
                                        Optional ByVal SqlTransaction As SqlClient.SqlTransaction = Nothing, _
                                        Optional ByVal DataVersion As Integer = 0) As String

        ' Runs one SQL batch that recomputes ZennenNaibuID for a single row, working out the
        ' previous year itself from date ranges instead of taking it from the caller.
        Dim Sql As New System.Text.StringBuilder
        Dim Params As New DacBase.ParameterCollection

        Sql.Append("DECLARE @tbl TABLE (JimushoID VARCHAR(10) COLLATE Japanese_BIN,NaibuID INT);")                      ' 一時テーブル
        Sql.Append("DECLARE @ZennenCount INT;")

        '-- 前年度内部IDは前年度内、かつ同じ顧問先ID内で最も早いNaibuID
        Sql.Append("INSERT INTO @tbl SELECT t1.JimushoID,t1.NaibuID FROM m_CmmkomonsakiInfo AS t0 ")
        Sql.Append("INNER JOIN M_CmmkomonsakiInfo AS t1 ON ")
        Sql.Append("t1.JimushoID=t0.JimushoID AND t1.KomonsakiID=t0.KomonsakiID AND ")
        ' A candidate row has the same office and client ID and ends exactly one day before the
        ' target row starts, so a gap or overlap between fiscal ranges yields no candidate.
        Sql.Append("t1.ToJigyoNendo=DATEADD(day,-1,t0.FromJigyoNendo) ")
        Sql.Append("WHERE t0.JimushoID=@JimushoID AND t0.NaibuID=@NaibuID;")
        ' @@rowcount is read right after the INSERT, because the next statement would reset it.
        Sql.Append("SET @ZennenCount=@@rowcount;")

        ' The derived table chooses the value. An existing ZennenNaibuID that is among the
        ' candidates is kept; otherwise the smallest candidate NaibuID is used; with no candidates
        ' the column becomes NULL even if it held a value. Example: with candidates 7 and 12, a
        ' current value of 12 stays 12, and a current value of 5 becomes 7.
        Sql.Append("UPDATE M_CmmkomonsakiInfo SET ZennenNaibuID=t0.ZennenNaibuID ")
        Sql.Append("FROM (SELECT t0.JimushoID,t0.NaibuID,")
        Sql.Append("CASE WHEN t1.NaibuID IS NOT NULL THEN t1.NaibuID ")                                                 ' 元々前年度内部IDが設定されている場合、そのID
        Sql.Append("WHEN @ZennenCount>0 THEN (SELECT TOP 1 NaibuID FROM @tbl ORDER BY NaibuID) ")                  ' 前年度があれば（最も早い年度のID）
        Sql.Append("ELSE null END AS ZennenNaibuID ")                                                               ' 前年度がなければnull
        Sql.Append("FROM M_CmmkomonsakiInfo AS t0 ")
        Sql.Append("LEFT OUTER JOIN @tbl AS t1 ON t1.NaibuID=t0.ZennenNaibuID ")
        Sql.Append("WHERE t0.JimushoID=@JimushoID AND t0.NaibuID=@NaibuID) AS t0 ")
        Sql.Append("WHERE M_CmmkomonsakiInfo.JimushoID=t0.JimushoID AND M_CmmkomonsakiInfo.NaibuID=t0.NaibuID;")

        Params.Add("@JimushoID", JimushoID)
        Params.Add("@NaibuID", NaibuID)

        ' There is no Try block here, so any failure of the batch reaches the caller directly.
        If SqlConnection Is Nothing Then
            ExecUpdate(Sql.ToString(), Params, 0)
        Else
            ExecUpdate(SqlConnection, SqlTransaction, Sql.ToString.ToString, Params, 0)
        End If
    End Function
#End Region

#Region "顧問先マスタの件数を取得する"

    ''' <summary>
    ''' 顧問先マスタの件数を取得する
    ''' </summary>
    ''' <param name="KomonsakiID">  Ｉｎ：顧問先ＩＤ</param>
    ''' <param name="JigyoNendo">   Ｉｎ：事業年度</param>
    ''' <param name="IsFromNendo">  Ｉｎ：検索する事業年度区分（FROM／TO)</param>
    ''' <param name="ArgDatToJigyoNendo">   Ｉｎ：特定年度期間情報にて事業年度を比較する場合、該当年度の終期（To日付）</param>
    ''' <history>
    ''' 10.05 関与先単位ログ出力対応
    ''' </history>
    Public Function GetKomonsakiCount(ByVal UserContext As UserContextData, _
                                      ByVal KomonsakiID As String, _
                                      ByVal JigyoNendo As Date, _
                                      ByVal IsFromNendo As Integer, _
                                      Optional ByVal ArgDatToJigyoNendo As Date = #12/31/9999#) As Integer
        ' Counts the rows for one client ID in the user's office, filtered by IsFromNendo. 0
        ' matches the year start, 1 matches the year end, and 2 matches the start together with
        ' ArgDatToJigyoNendo as the end. Any other value applies no year filter and counts all of
        ' the client's rows.
        Dim SelectParams As New Framework.DataAccess.DacBase.ParameterCollection
        Dim ReturnValue As Integer
        Dim ds As DataSet
        Dim sql As String

        Try
            sql = "SELECT COUNT(*) FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID"
            Select Case IsFromNendo
                Case 0
                    '指定年度がFrom年度のデータ
                    sql &= " AND FromJigyoNendo = @FromJigyoNendo"
                    SelectParams.Add("@FromJigyoNendo", JigyoNendo)
                Case 1
                    '指定年度がTo年度のデータ
                    sql &= " AND ToJigyoNendo = @ToJigyonendo"
                    SelectParams.Add("@ToJigyonendo", JigyoNendo)
                Case 2
                    '指定年度がFrom年度のデータ
                    sql &= " AND FromJigyoNendo = @FromJigyoNendo"
                    SelectParams.Add("@FromJigyoNendo", JigyoNendo)

                    '指定年度がTo年度のデータ
                    sql &= " AND ToJigyoNendo = @ToJigyoNendo"
                    SelectParams.Add("@ToJigyoNendo", ArgDatToJigyoNendo)
            End Select
            ' The office comes from UserContext, and this query always runs without a caller
            ' connection or transaction.
            SelectParams.Add("@JimushoID", UserContext.JimushoID)
            SelectParams.Add("@KomonsakiID", KomonsakiID)
            ds = ExecSelect(sql, SelectParams, AddressOf KomonsakiInfoConverter, 0)
            ' COUNT(*) returns exactly one row, so the first cell of the first table holds the
            ' count.
            ReturnValue = NullReplace.NInt(ds.Tables(0).Rows(0)(0))
        Catch pe As Pap05DBException
            Throw pe
        Catch ce As Exception
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ce)
        End Try
        Return ReturnValue
    End Function

#End Region

    ''' <summary>
    ''' Creates a DataSet holding one empty table named M_CmmKomonsakiInfo. Each DataSet-returning
    ''' select in this class hands this method to ExecSelect, and the methods that read the results
    ''' use Tables(0).
    ''' </summary>
    Private Function KomonsakiInfoConverter() As DataSet
        Dim ds As New DataSet()
        ds.Tables.Add("M_CmmKomonsakiInfo")
        Return ds
    End Function
#Region "顧問先基本情報の取得処理"
    ''' <summary>
    ''' 顧問先基本情報の取得
    ''' </summary>
    ''' <param name="ArgStrJimushoId">会計事務所ID</param>
    ''' <param name="ArgStrKomonsakiID">顧問先ＩＤ</param>
    ''' <param name="ArgStrNendo">作成対象期間</param>
    ''' <param name="con">データベースコネクション</param>
    ''' <param name="trans">データベーストランザクション</param>
    Public Function XXXGetKomonsakiInfoBackup(ByVal ArgStrJimushoId As String, _
                                             ByVal ArgStrKomonsakiID() As String, ByVal ArgStrNendo() As String, _
                                             Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                             Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
                                             Optional ByVal DataVersion As Integer = 0) As DataSet

        ' Applies the same filter branches and ordering as GetKomonsakiInfoBackup, but with
        ' one-based placeholders from PubFuncKMNAndNEN and PubFuncKMNOrNEN. The SQL is built
        ' before the Try, so a CDate failure on a year string leaves the method without passing
        ' through the catch blocks.
        Dim Params As Framework.DataAccess.DacBase.ParameterCollection = Nothing
        Dim ds As DataSet
        Dim sql As String

        Params = New DacBase.ParameterCollection()
        sql = "SELECT KomonsakiID, NaibuID, KomonsakiName, HojinKojinKbn, KensakuKey, FromJigyoNendo, ToJigyoNendo, ParentKbn, ParentNaibuID, ZennenNaibuID, GroupID FROM M_CmmKomonsakiInfo WHERE JimushoID = @jimushoid "
        Params.Add("@jimushoid", ArgStrJimushoId)
        ' Only element 0 of each array is checked for すべて and 最新年度, so each array must hold at
        ' least one element.
        If Trim(ArgStrKomonsakiID(0)) <> "すべて" Then
            If Not Trim(ArgStrNendo(0)) = "すべて" And Not Trim(ArgStrNendo(0)) = "最新年度" Then
                sql &= " AND " & PubFuncKMNAndNEN(ArgStrKomonsakiID, ArgStrNendo)
                ' IDs and years are added in two separate loops with matching one-based suffixes,
                ' so pair n uses @KomonsakiIDn and @FromJigyoNendon; every placeholder has a value
                ' only when the arrays have equal length.
                For i As Integer = 0 To ArgStrKomonsakiID.Length - 1
                    Params.Add("@KomonsakiID" & CStr(i + 1), ArgStrKomonsakiID(i))
                Next
                For i As Integer = 0 To ArgStrNendo.Length - 1
                    Params.Add("@FromJigyoNendo" & CStr(i + 1), CDate(ArgStrNendo(i)))
                Next
            Else
                sql += " AND KomonsakiID" & PubFuncKMNOrNEN(ArgStrKomonsakiID)
                For i As Integer = 0 To ArgStrKomonsakiID.Length - 1
                    Params.Add("@FromJigyoNendo" & CStr(i + 1), ArgStrKomonsakiID(i))
                Next
            End If
        Else
            ' All clients: the year start must appear in the IN list when specific years are
            ' given; otherwise every row of the office is returned.
            If Not Trim(ArgStrNendo(0)) = "すべて" And Not Trim(ArgStrNendo(0)) = "最新年度" Then
                sql += " AND FromJigyoNendo " & PubFuncKMNOrNEN(ArgStrNendo)
                For i As Integer = 0 To ArgStrNendo.Length - 1
                    Params.Add("@FromJigyoNendo" & CStr(i + 1), CDate(ArgStrNendo(i)))
                Next
            End If
        End If
        sql &= " ORDER BY KomonsakiID ASC, FromJigyoNendo DESC"

        Try
            If con Is Nothing Then
                ds = ExecSelect(sql, Params, AddressOf KomonsakiInfoConverter, DataVersion)
            Else
                ds = ExecSelect(con, trans, sql, Params, AddressOf KomonsakiInfoConverter, DataVersion)
            End If

            Return ds
        Catch sqle As SqlClient.SqlException
            Throw sqle
        Catch e As Exception
            Throw e
        End Try
    End Function

#End Region
End Class
