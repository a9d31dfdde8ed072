' Answers read queries per office (JimushoID) about installed subsystem versions, common-assembly
' check lists, option licences and option flags, and also composes SQL Server version strings.
' Most public methods pass a parameterised SELECT, a ParameterCollection and a private factory to
' ExecSelect. The factory creates a DataSet with one named table, and that name is where the
' caller then finds the rows. GetSystemVersionInfo chains two queries, attaching to each
' M_FwkSystemControl row its newest T_FwkVersionControl entry. The SQL version methods run four
' scalar queries and join them into one display string, over either the configured connection or a
' local connection they open themselves.
Imports System.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersion("10.0.3")> _
Public Class SystemVersionInfoDac
  Inherits Jalnorex.Ixvorio.Framework.DataAccess.DacBase
  'システムバージョン情報取得(M_FwkSystemControl/T_FwkVersionControl)
  Public Function GetSystemVersionInfo(ByVal JimushoID As String) As DataSet

    'M_FwkSystemControlからSELECT
    Dim Cols As New ParameterCollection
    Dim TgtCols As New ParameterCollection
    Dim PartSQLText As String
    Dim PartDs As DataSet
    Dim Row As DataRow

    Dim sqlText As String = "SELECT SubSystemID, SubSystemName, ToKigen FROM M_FwkSystemControl WHERE JimushoID = @JimushoID"
    Cols.Add("@JimushoID", JimushoID)

    ' GetRetDataSet supplies the DataSet, so the system rows are read below from the table
    ' FwkSystemControl.
    Dim Ds As DataSet = ExecSelect(sqlText, Cols, AddressOf GetRetDataSet, 0)

    'M_FwkSystemControlの各行(システムごと)に
    Ds.Tables("FwkSystemControl").Columns.Add(New DataColumn("DisplayVersion"))       'カラム（バージョン表示用）追加
    ' Columns created from only a name are String columns, so the 0 later stored in DataVersion is
    ' kept as text.
    Ds.Tables("FwkSystemControl").Columns.Add(New DataColumn("Revision"))             'カラム（リビジョン用）追加
    Ds.Tables("FwkSystemControl").Columns.Add(New DataColumn("DataVersion"))          'カラム（データバージョン用）追加

    '事務所IDごとのデータバージョン取得SQL文をPartSQLに設定(JimushoID,SubSystemID)
    PartSQLText = "SELECT DisplayVersion, Revision, DataVersion FROM T_FwkVersionControl WHERE JimushoID = @JimushoID AND SubSystemID = @SubSystemID ORDER BY DataVersion DESC"
    Cols.Clear()
    ' A fresh collection is made for every per-system query so that @JimushoID and @SubSystemID
    ' are never added twice.
    Cols = New ParameterCollection

    '一覧行のループ
    For Each Row In Ds.Tables("FwkSystemControl").Rows

      'setValueにシステムID設定
      Dim setValue As String = NullReplace.NStr(Row("SubSystemID"))

      ' Rows whose SubSystemID converts to an empty string are not queried and get the same empty
      ' defaults as a system with no version rows.
      If setValue <> "" Then 'If setValueが空でない Then
        '全てのシステムインストール時は1データ確実に返る
        Cols.Add("@JimushoID", JimushoID)    'コレクション追加
        Cols.Add("@SubSystemID", setValue)   'コレクション追加
        PartDs = ExecSelect(PartSQLText, Cols, AddressOf GetPartDataSet, 0)
        ' When a system has no entry in T_FwkVersionControl, it shows empty version and revision
        ' and a DataVersion of 0.
        If PartDs.Tables("PartInfo").Rows.Count = 0 Then
          Row("DisplayVersion") = ""       'バージョン表示バージョン設定(空)
          Row("Revision") = ""           'リビジョン設定(空)
          Row("DataVersion") = 0       'データバージョン設定(0)
        Else
          ' Items 0 to 2 follow the SELECT order: DisplayVersion, Revision, DataVersion.
          Row("DisplayVersion") = NullReplace.NStr(PartDs.Tables("PartInfo").Rows(0).Item(0))       'バージョン表示バージョン設定
          Row("Revision") = NullReplace.NStr(PartDs.Tables("PartInfo").Rows(0).Item(1))             'リビジョン設定
          Row("DataVersion") = NullReplace.NInt(PartDs.Tables("PartInfo").Rows(0).Item(2))          'データバージョン設定
        End If
        Cols.Clear()
        Cols = New ParameterCollection
      Else
        Row("DisplayVersion") = ""       'バージョン表示バージョン設定(空)
        Row("Revision") = ""             'リビジョン設定(空)
        Row("DataVersion") = 0           'データバージョン設定(空)
      End If
    Next

    Return Ds
  End Function

  '共通部品バージョン情報取得(M_CmmCommonVersionCheckList)
  Public Function GetCommonVersionInfo(ByVal JimushoID As String) As DataSet

    'M_CmmCommonVersionCheckListからSELECT
    Dim Cols As New ParameterCollection
    Dim sqlText As String = "SELECT SubSystemID, TargetAssemblyFileName, TargetAssemblyDisplayName FROM M_CmmCommonVersionCheckList WHERE JimushoID = @JimushoID ORDER BY SortNumber"
    Cols.Add("@JimushoID", JimushoID)
    ' Because GetRetDataSet is reused here, the check-list rows are found under the table name
    ' FwkSystemControl, not under a name of their own.
    Dim Ds As DataSet = ExecSelect(sqlText, Cols, AddressOf GetRetDataSet, 0)

    Return Ds
  End Function

  ''メソッド名 ： GetRetDataSet
  ''========================================================================================
  ''機能   ： システムバージョンテーブルをセットするデータセットを作成する
  ''戻り値 ： DataSet
  ''========================================================================================
  Private Function GetRetDataSet() As DataSet
    ' Shared by GetSystemVersionInfo and GetCommonVersionInfo, so both results use the table name
    ' FwkSystemControl.
    Dim ds As New DataSet
    ds.Tables.Add("FwkSystemControl")
    Return ds
  End Function

  ''メソッド名 ： GetPartDataSet
  ''========================================================================================
  ''機能   ： 共通バージョンテーブルをセットするデータセットを作成する
  ''戻り値 ： DataSet
  ''========================================================================================
  Private Function GetPartDataSet() As DataSet
    Dim ds As New DataSet
    ' GetSystemVersionInfo reads each per-system version query from this table.
    ds.Tables.Add("PartInfo")
    Return ds
  End Function

  'SQLサーバーのバージョン情報取得
  Public Function GetSQLVersionInfo() As String
    ' These four queries run through the configured default connection; the two client variants
    ' below pass their own connection instead.
    Dim SqlVersion As String = NullReplace.NStr(ExecScalar("SELECT SERVERPROPERTY('productversion')", New ParameterCollection, 0))                                  'SQLバージョン(内部)
    Dim sqlEdition As String = NullReplace.NStr(ExecScalar("SELECT SERVERPROPERTY('edition')", New ParameterCollection, 0))                                          'SQLエディション
    Dim sqlProductLevel As String = NullReplace.NStr(ExecScalar("SELECT SERVERPROPERTY('productlevel')", New ParameterCollection, 0))                                'SQLサービスパック
    ' The @@VERSION text is split on single spaces, and words 1 to 4 are used, so the text needs
    ' at least five words.
    Dim stArryVer() As String = Split(NullReplace.NStr(ExecScalar("SELECT @@VERSION", New ParameterCollection, 0)), " ")                                            'OSサーバーのバージョン情報取得
    ' Trace: with words w0 w1 w2 w3 w4 and w4 not containing R2, the result is "w1 w2 w3  edition
    ' level(productversion)", with two spaces before the edition because a trailing space and a
    ' separator are both added.
    Dim sqlDispVer As String = stArryVer(1) + " " + stArryVer(2) + " " + stArryVer(3) + " "                                                                              'SQLバージョン(表示)
    ' The fifth word is appended only when it contains R2, e.g. w4 = "R2" gives "w1 w2 w3 R2
    ' edition level(productversion)".
    If stArryVer(4).IndexOf("R2") >= 0 Then
      sqlDispVer = sqlDispVer + stArryVer(4)
    End If

    GetSQLVersionInfo = sqlDispVer + " " + sqlEdition + " " + sqlProductLevel + "(" + SqlVersion + ")"

  End Function

  '新機能【在】　【支】【分】クライアントでSQLServerのバージョンを確認
  Public Function GetClientSQLVersionInfo() As String
    Dim cn As SqlClient.SqlConnection = Nothing
    Try
      ' Queries the local instance named Ixvorio through master with Windows authentication. It
      ' does not use the configured Pap05DB connection.
      cn = New SqlClient.SqlConnection("Server=(local)\Ixvorio;Database=master;Trusted_Connection=True;") 'windows認証統合
      cn.Open()

      ' The connection is passed explicitly so the scalar queries run on the local instance and
      ' not on the configured database.
      Dim SqlVersion As String = NullReplace.NStr(ExecScalar(cn, Nothing, "SELECT SERVERPROPERTY('productversion')", New ParameterCollection, 0))  'SQLバージョン(内部)
      Dim sqlEdition As String = NullReplace.NStr(ExecScalar(cn, Nothing, "SELECT SERVERPROPERTY('edition')", New ParameterCollection, 0))          'SQLエディション
      Dim sqlProductLevel As String = NullReplace.NStr(ExecScalar(cn, Nothing, "SELECT SERVERPROPERTY('productlevel')", New ParameterCollection, 0))                                'SQLサービスパック
      Dim stArryVer() As String = Split(NullReplace.NStr(ExecScalar(cn, Nothing, "SELECT @@VERSION", New ParameterCollection, 0)), " ")          'OSサーバーのバージョン情報取得
      Dim sqlDispVer As String = stArryVer(1) + " " + stArryVer(2) + " " + stArryVer(3) + " "                                                  'SQLバージョン(表示)
      If stArryVer(4).IndexOf("R2") >= 0 Then
        sqlDispVer = sqlDispVer + stArryVer(4)
      End If
      GetClientSQLVersionInfo = sqlDispVer + " " + sqlEdition + " " + sqlProductLevel + "(" + SqlVersion + ")"

    Catch ex As Exception
      Logger.Instance.WriteLine(LogLevel.Debug, "GetClientSQLVersionInfo" & vbNewLine & ex.ToString())
      GetClientSQLVersionInfo = "SQL Serverがインストールされていないかサービスが停止しています。"
    Finally
      If cn IsNot Nothing Then cn.Dispose()
    End Try

  End Function

  '新機能【在】　【支】【分】クライアントでSQLServerのバージョンを確認2
  Public Function GetClientSQLVersionInfo2() As String
    Dim cn As SqlClient.SqlConnection = Nothing
    Try
      ' Same composition as GetClientSQLVersionInfo, but it signs in with SQL authentication and
      ' targets the Pap05DB database on the local instance.
      cn = New SqlClient.SqlConnection("Server=(local)\Ixvorio;Database=Pap05DB;password=<password>;user id=<user id>;") 'SQL認証統合
      cn.Open()

      Dim SqlVersion As String = NullReplace.NStr(ExecScalar(cn, Nothing, "SELECT SERVERPROPERTY('productversion')", New ParameterCollection, 0))  'SQLバージョン(内部)
      Dim sqlEdition As String = NullReplace.NStr(ExecScalar(cn, Nothing, "SELECT SERVERPROPERTY('edition')", New ParameterCollection, 0))          'SQLエディション
      Dim sqlProductLevel As String = NullReplace.NStr(ExecScalar(cn, Nothing, "SELECT SERVERPROPERTY('productlevel')", New ParameterCollection, 0))                                'SQLサービスパック
      Dim stArryVer() As String = Split(NullReplace.NStr(ExecScalar(cn, Nothing, "SELECT @@VERSION", New ParameterCollection, 0)), " ")                      'OSサーバーのバージョン情報取得
      Dim sqlDispVer As String = stArryVer(1) + " " + stArryVer(2) + " " + stArryVer(3) + " "                                                              'SQLバージョン(表示)
      If stArryVer(4).IndexOf("R2") >= 0 Then
        sqlDispVer = sqlDispVer + stArryVer(4)
      End If
      GetClientSQLVersionInfo2 = sqlDispVer + " " + sqlEdition + " " + sqlProductLevel + "(" + SqlVersion + ")"

    Catch ex As Exception
      ' This logs under the label GetClientSQLVersionInfo, so entries from both client variants
      ' carry the same name.
      Logger.Instance.WriteLine(LogLevel.Debug, "GetClientSQLVersionInfo" & vbNewLine & ex.ToString())
      GetClientSQLVersionInfo2 = "SQL Serverがインストールされていないかサービスが停止しています。"
    Finally
      If cn IsNot Nothing Then cn.Dispose()
    End Try

  End Function

  '在籍アセンブリ情報取得(M_CmmCommonVersionCheckList)
  Public Function GetZaiAssemblyInfo(ByVal JimushoID As String, ByVal TargetAssemblyFileName As String) As DataSet

    'M_CmmCommonVersionCheckListからSELECT
    Dim Cols As New ParameterCollection
    ' Rows are selected by JimushoID and TargetAssemblyFileName. They land in table ZaiAssemblyName.
    Dim sqlText As String = "SELECT TargetAssemblyFileName,TargetAssemblyDisplayName,SortNumber, OptionID FROM M_CmmCommonVersionCheckList WHERE JimushoID = @JimushoID AND TargetAssemblyFileName = @TargetAssemblyFileName "
    ' Both keys are bound as parameters, so a file name is compared as plain text.
    Cols.Add("@JimushoID", JimushoID)
    Cols.Add("@TargetAssemblyFileName", TargetAssemblyFileName)
    Dim Ds As DataSet = ExecSelect(sqlText, Cols, AddressOf GetZaiDataSet, 0)

    Return Ds
  End Function

  'メソッド名 ： GetZaiDataSet
  '========================================================================================
  '機能   ： バージョンリストテーブルをセットする
  '戻り値 ： DataSet
  '========================================================================================
  Private Function GetZaiDataSet() As DataSet
    Dim ds As New DataSet
    ' GetZaiAssemblyInfo reads its rows from this table.
    ds.Tables.Add("ZaiAssemblyName")
    Return ds
  End Function


  ''' <summary>バージョンコントロールを取得する</summary>
  ''' <param name="JimushoID">事務所ID</param>
  ''' <returns>データセット</returns>
  Public Overloads Function GetVersionControl(ByVal JimushoID As String) As DataSet

    Dim Coli As New ParameterCollection
    ' Ordering by SubSystemID and then DataVersion DESC puts each subsystem's newest version first
    ' within its group.
    Dim sqlText As String = "SELECT * FROM T_FwkVersionControl WHERE JimushoID=@JimushoID ORDER BY SubSystemID ASC , DataVersion DESC "

    Coli.Add("@JimushoID", JimushoID)

    ' The rows come back in the table VersionControl.
    Dim Ds As DataSet = ExecSelect(sqlText, Coli, AddressOf GetVersionDataset, 0)

    Return Ds

  End Function

  ''' <summary>バージョンデータセットの取得</summary>
  ''' <returns>データセット</returns>
  Private Function GetVersionDataset() As DataSet

    Dim Ds As New DataSet
    Ds.Tables.Add("VersionControl")

    Return Ds

  End Function

  ''' <summary>システムコントロール</summary>
  ''' <param name="JimushoID">事務所ID</param>
  ''' <returns>データセット</returns>
  Public Overloads Function GetSystemControl(ByVal JimushoID As String) As DataSet

    Dim Coli As New ParameterCollection
    Dim sqlText As String = "SELECT * FROM M_FwkSystemControl WHERE JimushoID=@JimushoID"

    Coli.Add("@JimushoID", JimushoID)

    ' The rows come back in the table SystemControl, with every column of M_FwkSystemControl.
    Dim Ds As DataSet = ExecSelect(sqlText, Coli, AddressOf GetSystemDataset, 0)

    Return Ds

  End Function

  Private Function GetSystemDataset() As DataSet

    Dim Ds As New DataSet
    Ds.Tables.Add("SystemControl")

    Return Ds

  End Function

  '共通バージョンリスト取得
  Public Overloads Function GetCommonVersionCheckList(ByVal JimushoID As String,
                        ByVal SubSystemID As String) As DataSet

    Dim Coli As New ParameterCollection
    ' Rows come back in SortNumber order in the table CommonVersionCheckList.
    Dim sqlText As String = "SELECT * FROM M_CmmCommonVersionCheckList WHERE JimushoID=@JimushoID AND SubSystemID = @SubSystemID ORDER BY SortNumber "

    Coli.Add("@JimushoID", JimushoID)
    Coli.Add("@SubSystemID", SubSystemID)

    Dim Ds As DataSet = ExecSelect(sqlText, Coli, AddressOf GetCommonVersionCheckListDataset, 0)

    Return Ds

  End Function

  Public Overloads Function GetMaxSortNumber(ByVal JimushoID As String,
                      ByVal SubSystemID As String) As Integer
    Dim Ds As DataSet
    Dim Coli As New ParameterCollection
    ' With SortNumber DESC, row 0 carries the largest SortNumber; for example, SortNumbers 1, 4
    ' and 7 give 7.
    Dim sqlText As String = "SELECT * FROM M_CmmCommonVersionCheckList WHERE JimushoID=@JimushoID AND SubSystemID = @SubSystemID ORDER BY SortNumber DESC "

    Coli.Add("@JimushoID", JimushoID)
    Coli.Add("@SubSystemID", SubSystemID)

    Ds = ExecSelect(sqlText, Coli, AddressOf GetCommonVersionCheckListDataset, 0)

    ' With no matching row, 0 is returned.
    If Ds.Tables("CommonVersionCheckList").Rows.Count = 0 Then
      Return 0
    End If
    Return NullReplace.NInt(Ds.Tables("CommonVersionCheckList").Rows(0)("SortNumber"))

  End Function

  Private Function GetCommonVersionCheckListDataset() As DataSet

    Dim Ds As New DataSet
    ' Shared by GetCommonVersionCheckList and GetMaxSortNumber.
    Ds.Tables.Add("CommonVersionCheckList")
    Return Ds

  End Function

  ''' <summary>在籍システムオプション情報があるか確認する.</summary>
  ''' <param name="JimushoID">事務所ID</param>
  ''' <returns>TrueまたはFalse</returns>
  Public Overloads Function IsZaiOption(ByVal JimushoID As String,
                                        ByVal OptiionID As String) As Boolean

    Dim Coli As New ParameterCollection
    ' The option ID becomes a column name inside brackets, with each ] doubled so the whole ID
    ' stays one quoted identifier; for example, Opt]X becomes [Opt]]X].
    Dim sqlText As String = "SELECT [" & Replace(OptiionID, "]", "]]") & "] FROM M_ZaiSystemInfo WHERE JimushoID=@JimushoID "

    Coli.Add("@JimushoID", JimushoID)
    Dim Ds As DataSet = ExecSelect(sqlText, Coli, AddressOf GetZaioptionDataset, 0)

    ' Only the first row's single column is read, so M_ZaiSystemInfo must hold a row for the
    ' office; with none, Rows(0) throws. A value that converts to True gives True, and anything
    ' else gives False.
    If NullReplace.NBool(Ds.Tables("Zaioption").Rows(0).Item(0)) = True Then
      Return True
    Else
      Return False
    End If

  End Function

  ''' <summary>在籍システムオプションデータセットの取得</summary>
  ''' <returns>データセット</returns>
  Private Function GetZaioptionDataset() As DataSet

    Dim Ds As New DataSet
    Ds.Tables.Add("Zaioption")

    Return Ds

  End Function

  ''' <summary>オプションライセンス情報を取得する</summary>
  ''' <param name="JimushoID">事務所ID</param>
  ''' <param name="SubSystemID">サブシステムD</param>
  ''' <param name="OptionLicenceID">オプションライセンスID</param>
  ''' <returns>データセット</returns>
  ''' <remarks>  オプションライセンス情報を取得する</remarks>
  Public Overloads Function GetOptionLicence(ByVal JimushoID As String,
                      ByVal SubSystemID As String, ByVal OptionLicenceID As String) As DataSet

    Dim Coli As New ParameterCollection
    ' All three keys must match, so the result is the licence rows of one option in one subsystem
    ' of one office.
    Dim sqlText As String = "SELECT * FROM M_CmmOptionLicenceInfo WHERE JimushoID=@JimushoID AND SubSystemID=@SubSystemID AND OptionLicenceID=@OptionLicenceID"

    Coli.Add("@JimushoID", JimushoID)
    Coli.Add("@SubSystemID", SubSystemID)
    Coli.Add("@OptionLicenceID", OptionLicenceID)

    ' The rows come back in the table OptionLicenceInfo, the same name the display-flag query
    ' uses.
    Dim Ds As DataSet = ExecSelect(sqlText, Coli, AddressOf GetOptionLicenceDs, 0)

    Return Ds

  End Function

  ''' <summary>オプションライセンス情報を取得する</summary>
  ''' <param name="JimushoID">事務所ID</param>
  ''' <param name="IsOptionLiscenceInfoDisplay">オプションライセンス表示フラグ</param>
  ''' <returns>データセット</returns>
  ''' <remarks>  オプションライセンス情報を取得する</remarks>
  Public Overloads Function GetOptionLicenceIsOptionLiscenceInfoDisplay(ByVal JimushoID As String,
                          ByVal IsOptionLiscenceInfoDisplay As Boolean) As DataSet

    Dim Coli As New ParameterCollection
    Dim sqlText As String = "SELECT SubSystemName,OptionLicenceName,SubSystemSortNumber, " &
                            "SortNumber FROM M_CmmOptionLicenceInfo " &
                            "WHERE JimushoID=@JimushoID AND " &
                            "IsOptionLiscenceInfoDisplay=@IsOptionLiscenceInfoDisplay AND " &
                            "Tokigen >= @Tokigen " &
                            "ORDER BY SubSystemSortNumber,SortNumber"

    Coli.Add("@JimushoID", JimushoID)
    Coli.Add("@IsOptionLiscenceInfoDisplay", IsOptionLiscenceInfoDisplay)
    ' Date.Today has no time part, so a licence whose Tokigen falls on today is still included and
    ' one that ended yesterday is not.
    Coli.Add("@Tokigen", Date.Today)     '期限内の物を取得

    ' Rows are ordered by subsystem sort order and then by licence sort order within each
    ' subsystem.
    Dim Ds As DataSet = ExecSelect(sqlText, Coli, AddressOf GetOptionLicenceDs, 0)

    Return Ds

  End Function

  ''' <summary>オプションライセンスデータセットの取得</summary>
  ''' <returns>データセット</returns>
  Private Function GetOptionLicenceDs() As DataSet

    Dim Ds As New DataSet
    ' Shared by both licence queries, so callers read either result from OptionLicenceInfo.
    Ds.Tables.Add("OptionLicenceInfo")

    Return Ds

  End Function

End Class
