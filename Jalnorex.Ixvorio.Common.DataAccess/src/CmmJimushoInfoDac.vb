' Reads, inserts and deletes office records in M_CmmJimushoInfo, keyed by JimushoID. SelectInfo
' and DeleteInfo bind only @JimushoID, while InsertInfo writes every row of the caller's
' M_CmmJimushoInfo table and stamps the update columns itself. Each public method runs either on
' its own or, when a connection is passed, on that connection inside the given transaction, so
' several calls can share one transaction. GetCmmJimushoInfo is the factory SelectInfo hands to
' ExecSelect, and TypeDataSetId names the same typed DataSet class.
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Common.Data

'***********************************************************************
''' <summary>
''' 事務所情報マスタ(M_CmmJimushoInfo)データアクセスオブジェクトクラス
''' </summary>
''' <remarks></remarks>
'''----------------------------------------------------------------------
''' <history>
''' </history>
'***********************************************************************
<ClassVersion("2.70.0")> _
Public Class CmmJimushoInfoDac
    Inherits DacBase


    '***********************************************************************
    '''<summary>
    ''' データセット格納キー値
    ''' </summary>
    '''<value></value>
    '''<remarks></remarks>
    '''-------------------------------------------------------------------
    '''<histry>
    '''</histry>
    '***********************************************************************
    Public ReadOnly Property TypeDataSetId() As String
        Get
            ' The key is the class name of the typed DataSet that SelectInfo fills.
            Return "CmmJimushoInfoData"
        End Get
    End Property

    '#### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### ####
    '
    '#### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### ####
    '***********************************************************************
    ''' <summary>
    ''' 事務所情報マスタを取得する。
    ''' </summary>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <param name="naibuID">内部ID</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    ''' <history>
    ''' </history>
    '***********************************************************************
    Public Function SelectInfo(ByVal jimushoID As String, _
            ByVal naibuID As Integer, _
            Optional ByVal con As System.Data.SqlClient.SqlConnection = Nothing, _
            Optional ByVal trans As System.Data.SqlClient.SqlTransaction = Nothing, _
            Optional ByVal dataVersion As Integer = Nothing) _
            As CmmJimushoInfoData

        Dim prmc As ParameterCollection = New ParameterCollection()

        '-----------------------------------------------------------------
        'SQL文の作成
        '-----------------------------------------------------------------
        Dim sql As New StringBuilder

        ' The column list is written out in full and includes RowVersion, which InsertInfo does
        ' not write, so the columns read here are a wider set than the ones inserted.
        sql.Append("SELECT JimushoID, ZeirishiHoujinKbn, ")
        sql.Append("ShikibetsuNumber, ZeirishiName, Furigana, JimushoName, ZipCode, Address1, Address2, Tel, Fax, ContactAddress1, ")
        sql.Append("ContactAddress2, ContactTel, ShozokuZeirishikai, Shibu, ZeirishiNumber, HomePageAddress, MailAddress, Todofuken, ZeimushoCode, ZeimushoName, ")
        sql.Append("ZeirishiSelect, ZeirishiEntryKbn, KanryoHyojiKbn, ExportFolderPath, RowVersion, LastUpdateUserID, LastUpdateTime ")
        sql.Append("FROM  M_CmmJimushoInfo ")
        sql.Append("WHERE (JimushoID = @JimushoID) ")
        sql.Append("ORDER BY JimushoID ")

        prmc.Add("@JimushoID", jimushoID)

        ' Without a connection, the overload that takes none is used. With one, the SELECT runs on
        ' con within trans, so it sees rows the caller has already written in that transaction;
        ' dataVersion passes through unchanged and is 0 when omitted.
        If con Is Nothing Then
            Return ExecSelect(sql.ToString, prmc, _
                AddressOf GetCmmJimushoInfo, dataVersion)
        Else
            Return ExecSelect(con, trans, sql.ToString, prmc, _
                AddressOf GetCmmJimushoInfo, dataVersion)
        End If

    End Function

    '#### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### ####
    '
    '#### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### ####
    '***********************************************************************
    ''' <summary>
    ''' 事務所情報マスタ取得用デリゲート
    ''' </summary>
    ''' <returns>取得データセット</returns>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    ''' <history>
    ''' </history>
    '***********************************************************************
    Private Function GetCmmJimushoInfo() As DataSet

        ' Case sensitivity is set on the M_CmmJimushoInfo table rather than on the whole DataSet,
        ' so Select, sort and key comparisons on that table treat values that differ only in
        ' letter case as different.
        Dim retDataSet As New CmmJimushoInfoData
        '英数小文字の対策
        retDataSet.M_CmmJimushoInfo.CaseSensitive = True
        Return retDataSet

    End Function

    '#### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### ####
    '
    '#### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### ####
    '***********************************************************************
    ''' <summary>
    ''' 事務所情報マスタを登録する。
    ''' </summary>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    ''' <history>
    ''' </history>
    '***********************************************************************
    Public Function InsertInfo(ByVal ds As DataSet, _
                               Optional ByVal con As System.Data.SqlClient.SqlConnection = Nothing, _
                               Optional ByVal trans As System.Data.SqlClient.SqlTransaction = Nothing, _
                               Optional ByVal dataVersion As Integer = Nothing, _
                               Optional ByVal UserID As String = "") As Integer

        ' The parameters are declared once by name without values and reused for every row; each
        ' pass of the loop overwrites all of their values before its insert runs.
        Dim prmc As New ParameterCollection()
        Dim sql As New StringBuilder

        ' The INSERT text is built once and the same string is executed for each row; RowVersion
        ' is not in the column list, so no value for it is sent.
        sql.Append("INSERT INTO M_CmmJimushoInfo ")
        sql.Append("   ( JimushoID, ZeirishiHoujinKbn, ")
        sql.Append("ShikibetsuNumber, ZeirishiName, Furigana, JimushoName, ZipCode, Address1, Address2, Tel, Fax, ContactAddress1, ")
        sql.Append("ContactAddress2, ContactTel, ShozokuZeirishikai, Shibu, ZeirishiNumber, HomePageAddress, MailAddress, Todofuken, ZeimushoCode, ZeimushoName, ")
        sql.Append("ZeirishiSelect, ZeirishiEntryKbn, KanryoHyojiKbn, ExportFolderPath, LastUpdateUserID, LastUpdateTime) ")
        sql.Append("VALUES    ( @JimushoID, @ZeirishiHoujinKbn, ")
        sql.Append("@ShikibetsuNumber, @ZeirishiName, @Furigana, @JimushoName, @ZipCode, @Address1, @Address2, @Tel, @Fax, @ContactAddress1, ")
        sql.Append("@ContactAddress2, @ContactTel, @ShozokuZeirishikai, @Shibu, @ZeirishiNumber, @HomePageAddress, @MailAddress, @Todofuken, @ZeimushoCode, @ZeimushoName, ")
        sql.Append("@ZeirishiSelect, @ZeirishiEntryKbn, @KanryoHyojiKbn, @ExportFolderPath, @LastUpdateUserID, @LastUpdateTime) ")

        ' Every placeholder in the VALUES list needs a matching name here, because the loop looks
        ' each one up by this exact name.
        prmc.Add("@JimushoID")
        prmc.Add("@ZeirishiHoujinKbn")
        prmc.Add("@ShikibetsuNumber")
        prmc.Add("@ZeirishiName")
        prmc.Add("@Furigana")
        prmc.Add("@JimushoName")
        prmc.Add("@ZipCode")
        prmc.Add("@Address1")
        prmc.Add("@Address2")
        prmc.Add("@Tel")
        prmc.Add("@Fax")
        prmc.Add("@ContactAddress1")
        prmc.Add("@ContactAddress2")
        prmc.Add("@ContactTel")
        prmc.Add("@ShozokuZeirishikai")
        prmc.Add("@Shibu")

        prmc.Add("@ZeirishiNumber")
        prmc.Add("@HomePageAddress")
        prmc.Add("@MailAddress")
        prmc.Add("@Todofuken")
        prmc.Add("@ZeimushoCode")

        prmc.Add("@ZeimushoName")
        prmc.Add("@ZeirishiSelect")
        prmc.Add("@ZeirishiEntryKbn")
        prmc.Add("@KanryoHyojiKbn")
        prmc.Add("@ExportFolderPath")
        prmc.Add("@LastUpdateUserID")
        prmc.Add("@LastUpdateTime")

        Dim cmmJimushoInfoRow As DataRow
        Dim ret As Integer
        ' ret adds up what ExecInsert returns for each row, so an empty table runs no insert and
        ' returns 0.
        ret = 0

        ' The caller's DataSet must contain a table named M_CmmJimushoInfo with every column read
        ' below, since the row indexer throws on a missing column. Rows are inserted whatever
        ' their row state, and a row marked deleted throws when its values are read.
        For Each cmmJimushoInfoRow In ds.Tables("M_CmmJimushoInfo").Rows

            prmc.Items("@JimushoID").Value = cmmJimushoInfoRow("JimushoID")
            prmc.Items("@ZeirishiHoujinKbn").Value = cmmJimushoInfoRow("ZeirishiHoujinKbn")
            prmc.Items("@ShikibetsuNumber").Value = cmmJimushoInfoRow("ShikibetsuNumber")
            prmc.Items("@ZeirishiName").Value = cmmJimushoInfoRow("ZeirishiName")
            prmc.Items("@Furigana").Value = cmmJimushoInfoRow("Furigana")
            prmc.Items("@JimushoName").Value = cmmJimushoInfoRow("JimushoName")
            prmc.Items("@ZipCode").Value = cmmJimushoInfoRow("ZipCode")
            prmc.Items("@Address1").Value = cmmJimushoInfoRow("Address1")
            prmc.Items("@Address2").Value = cmmJimushoInfoRow("Address2")
            prmc.Items("@Tel").Value = cmmJimushoInfoRow("Tel")
            prmc.Items("@Fax").Value = cmmJimushoInfoRow("Fax")
            prmc.Items("@ContactAddress1").Value = cmmJimushoInfoRow("ContactAddress1")
            prmc.Items("@ContactAddress2").Value = cmmJimushoInfoRow("ContactAddress2")
            prmc.Items("@ContactTel").Value = cmmJimushoInfoRow("ContactTel")
            prmc.Items("@ShozokuZeirishikai").Value = cmmJimushoInfoRow("ShozokuZeirishikai")
            prmc.Items("@Shibu").Value = cmmJimushoInfoRow("Shibu")

            prmc.Items("@ZeirishiNumber").Value = cmmJimushoInfoRow("ZeirishiNumber")
            prmc.Items("@HomePageAddress").Value = cmmJimushoInfoRow("HomePageAddress")
            prmc.Items("@MailAddress").Value = cmmJimushoInfoRow("MailAddress")
            prmc.Items("@Todofuken").Value = cmmJimushoInfoRow("Todofuken")
            prmc.Items("@ZeimushoCode").Value = cmmJimushoInfoRow("ZeimushoCode")

            prmc.Items("@ZeimushoName").Value = cmmJimushoInfoRow("ZeimushoName")
            prmc.Items("@ZeirishiSelect").Value = cmmJimushoInfoRow("ZeirishiSelect")
            prmc.Items("@ZeirishiEntryKbn").Value = cmmJimushoInfoRow("ZeirishiEntryKbn")
            prmc.Items("@KanryoHyojiKbn").Value = cmmJimushoInfoRow("KanryoHyojiKbn")
            prmc.Items("@ExportFolderPath").Value = cmmJimushoInfoRow("ExportFolderPath")

            ' The update stamps come from the method's argument and the local clock, not from the
            ' row: UserID defaults to an empty string, and Now is read again for each row, so rows
            ' inserted in one call can carry slightly different times.
            prmc.Items("@LastUpdateUserID").Value = UserID
            prmc.Items("@LastUpdateTime").Value = Now

            If con Is Nothing Then
                ' For example, three rows whose inserts each report 1 return 3 to the caller.
                ret = ret + ExecInsert(sql.ToString, prmc, dataVersion)
            Else
                ret = ret + ExecInsert(con, trans, sql.ToString, prmc, dataVersion)
            End If

        Next

        Return ret

    End Function

    '#### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### ####
    '
    '#### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### #### ####
    '***********************************************************************
    ''' <summary>
    ''' 事務所情報マスタを削除する。
    ''' </summary>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <param name="naibuID">内部ID</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '''----------------------------------------------------------------------
    ''' <history>
    ''' </history>
    '***********************************************************************
    Public Function DeleteInfo(ByVal jimushoID As String, _
                                ByVal naibuID As Integer, _
                                Optional ByVal con As System.Data.SqlClient.SqlConnection = Nothing, _
                                Optional ByVal trans As System.Data.SqlClient.SqlTransaction = Nothing, _
                                Optional ByVal dataVersion As Integer = Nothing) _
                    As Integer

        Dim sql As String = String.Empty

        Dim prmc As ParameterCollection = New ParameterCollection()

        '-----------------------------------------------------------------
        'SQL文の作成
        '-----------------------------------------------------------------
        sql = _
            "DELETE FROM M_CmmJimushoInfo " & _
            "WHERE (JimushoID = @JimushoID)"

        ' The filter is JimushoID alone, so one statement removes every row with that office ID,
        ' and the method returns whatever ExecDelete reports for it.
        prmc.Add("@JimushoID", jimushoID)

        ' Passing con runs the delete inside trans, so the caller's commit or rollback decides
        ' whether it persists.
        If con Is Nothing Then
            Return ExecDelete(sql, prmc, dataVersion)
        Else
            Return ExecDelete(con, trans, sql, prmc, dataVersion)
        End If

    End Function

End Class
