''' <summary>
''' 3-3-2_税理士法人固定資産合計表（明細）用マップデータ
''' </summary>
''' <remarks></remarks>
Public Class Zeirishiho332MeisaiMapData

#Region " 定数宣言 "
    Public Const TeishutsuSakiKokuzei As String = "0" '提出先[0:国税      ]
    Public Const TeishutsuSakiChihoTodofuken As String = "1" '提出先[1:地方[都道府県]]
    Public Const TeishutsuSakiChihoShichoson As String = "2" '提出先[2:地方[市町村  ]]

    Public Const MapData3321 As String = "MapData3321" '3-3-2_税理士法人固定資産合計表（明細）用マップデータ[1:別表1]
    Public Const MapData3322 As String = "MapData3322" '3-3-2_税理士法人固定資産合計表（明細）用マップデータ[2:別表2]

    ''' <summary>
    ''' These column names are shared by table building, AddRow and SelectByKey; the first two
    ''' columns together form the lookup key.
    ''' </summary>
    Public Const MeisaiShubetsu As String = "MeisaiShubetsu" '明細種別(別表1，2の頭文字をとっているが，種別とは別にラジオボタンの番号も兼ねている)
    Public Const MeisaiColNo As String = "MeisaiColNo" '明細種別別列②③

    Public Const MaxLengthKokuzei As String = "MaxLengthKokuzei" '国税最大文字数
    Public Const MaxLengthChiho As String = "MaxLengthChiho" '地方最大文字数

    ''' <summary>
    ''' These are the values of the Ko argument: Dai1Ko selects the appendix-1 table and Dai2Ko the
    ''' appendix-2 table.
    ''' </summary>
    Public Const Dai1Ko As Integer = 1
    Public Const Dai2Ko As Integer = 2
#End Region

#Region " 3-3-2_税理士法人固定資産合計表（明細）用マップデータ DT作成 "
    'PK：明細種別+明細列別
    ''' <summary>
    ''' 3-3-2_税理士法人固定資産合計表（明細）用マップデータ
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_Zeirishiho3321MappingTable As DataTable
    Private Shared m_Zeirishiho3322MappingTable As DataTable

    ''' <summary>
    ''' Runs once, before the first use of a shared method, so both tables are built before any
    ''' lookup. Reading the constants alone does not trigger it.
    ''' </summary>
    Shared Sub New()
        m_Zeirishiho3321MappingTable = MakeMappingTable3321()
        m_Zeirishiho3322MappingTable = MakeMappingTable3322()
    End Sub

    ''' <summary>
    ''' キーにて検索する
    ''' </summary>
    ''' <param name="ValShubetsu"></param>
    ''' <param name="ValColNo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SelectByKey(ByVal Ko As Integer, ByVal ValShubetsu As String, ByVal ValColNo As String, ByVal ItemName As String) As Object
        ' Starts as Nothing and is filled only when Ko is Dai1Ko or Dai2Ko, so callers are
        ' expected to pass one of those.
        Dim rowList() As System.Data.DataRow = Nothing
        ' Both key columns are strings, so the values are compared as quoted text: ValShubetsu "2"
        ' and ValColNo "3" give MeisaiShubetsu = '2' And MeisaiColNo = '3'.
        Dim sel As String = _
            "MeisaiShubetsu = '" & ValShubetsu & _
            "' And MeisaiColNo = '" & ValColNo & _
            "'"
        If Ko = Dai1Ko Then
            rowList = m_Zeirishiho3321MappingTable.Select(sel)
        ElseIf Ko = Dai2Ko Then
            rowList = m_Zeirishiho3322MappingTable.Select(sel)
        End If
        ' A key with no row gives Nothing. Otherwise only the first match is used; no primary key
        ' is set, so a duplicated key would return its first row.
        If rowList.Length = 0 Then Return Nothing
        ' ItemName must be one of the column-name constants, because DataRow.Item throws
        ' ArgumentException for an unknown column.
        Return rowList(0).Item(ItemName)
    End Function

    ''' <summary>
    ''' 国税最大文字数を返す(見つからないときは0)
    ''' </summary>
    ''' <param name="ValShubetsu"></param>
    ''' <param name="ValColNo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKokuzeiMaxLen(ByVal Ko As Integer, ByVal ValShubetsu As String, ByVal ValColNo As String) As Integer
        ' For example, Ko 1 with shubetsu "2" and column "2" finds 868. Ko 2 with shubetsu "5"
        ' finds nothing, since only the appendix-1 table has that key, and returns 0.
        Dim obj As Object = SelectByKey(Ko, ValShubetsu, ValColNo, MaxLengthKokuzei)
        If obj Is Nothing Then Return 0
        ' The column is typed Integer and AddRow stores Integers, so this unboxes the value
        ' unchanged.
        Return CType(obj, Integer)
    End Function

    ''' <summary>
    ''' 地方最大文字数を返す(見つからないときは0)
    ''' </summary>
    ''' <param name="ValShubetsu"></param>
    ''' <param name="ValColNo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetChihozeiMaxLen(ByVal Ko As Integer, ByVal ValShubetsu As String, ByVal ValColNo As String) As Integer
        ' This is the same lookup on the local column: Ko 1 with "5" and "2" returns 1600, and a
        ' missing key again returns 0.
        Dim obj As Object = SelectByKey(Ko, ValShubetsu, ValColNo, MaxLengthChiho)
        If obj Is Nothing Then Return 0
        Return CType(obj, Integer)
    End Function

    ''' <summary>
    ''' 3-3-2_税理士法人固定資産合計表（明細）用マップデータ[1:別表1]
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function MakeMappingTable3321() As DataTable
        Dim ds As New DataSet
        Dim dt As New DataTable(MapData3321)
        Dim dc As DataColumn
        Dim dr As DataRow

        'スキーマ
        dc = New DataColumn
        ' Defines two String key columns followed by the two Integer length columns that the
        ' getters read.
        dc = New DataColumn(MeisaiShubetsu, GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn(MeisaiColNo, GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn(MaxLengthKokuzei, GetType(Integer))
        dt.Columns.Add(dc)
        dc = New DataColumn(MaxLengthChiho, GetType(Integer))
        dt.Columns.Add(dc)

        'マッピング登録
        AddRow(dt, "0", "1", 220, 180)
        AddRow(dt, "0", "2", 240, 300)
        AddRow(dt, "1", "1", 220, 180)
        AddRow(dt, "1", "2", 240, 300)
        AddRow(dt, "2", "1", 217, 400)
        AddRow(dt, "2", "2", 868, 1200)
        AddRow(dt, "2", "3", 279, 400)
        AddRow(dt, "3", "1", 195, 200)
        AddRow(dt, "3", "2", 465, 400)
        AddRow(dt, "4", "1", 195, 200)
        AddRow(dt, "4", "2", 465, 400)
        AddRow(dt, "5", "1", 528, 400)
        AddRow(dt, "5", "2", 1056, 1600)

        ' NewRow creates a detached row that is never added to Rows, so it does not appear in
        ' Select results.
        dr = dt.NewRow() '見出し文字取得のために必要
        ' Attaches the table to a local DataSet and returns only the table; the DataSet is not
        ' kept in a field.
        ds.Tables.Add(dt)
        Return dt
    End Function

    ''' <summary>
    ''' 3-3-2_税理士法人固定資産合計表（明細）用マップデータ[2:別表2]
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function MakeMappingTable3322() As DataTable
        Dim ds As New DataSet
        Dim dt As New DataTable(MapData3322)
        Dim dc As DataColumn
        Dim dr As DataRow

        'スキーマ
        dc = New DataColumn
        dc = New DataColumn(MeisaiShubetsu, GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn(MeisaiColNo, GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn(MaxLengthKokuzei, GetType(Integer))
        dt.Columns.Add(dc)
        dc = New DataColumn(MaxLengthChiho, GetType(Integer))
        dt.Columns.Add(dc)

        'マッピング登録
        AddRow(dt, "0", "1", 220, 180)
        AddRow(dt, "0", "2", 240, 300)
        AddRow(dt, "1", "1", 220, 180)
        AddRow(dt, "1", "2", 240, 300)
        AddRow(dt, "2", "1", 279, 400)
        AddRow(dt, "2", "2", 775, 1200)
        AddRow(dt, "2", "3", 279, 400)
        AddRow(dt, "3", "1", 252, 200)
        AddRow(dt, "3", "2", 558, 400)
        AddRow(dt, "4", "1", 210, 200)
        AddRow(dt, "4", "2", 465, 400)

        dr = dt.NewRow() '見出し文字取得のために必要
        ds.Tables.Add(dt)
        Return dt
    End Function

    Private Shared Sub AddRow(ByVal dt As DataTable, ByVal ValShubetsu As String, ByVal ValColNo As String, _
                              ByVal ValMaxLenKoku As Integer, ByVal ValMaxLenChiho As Integer)
        ' Fills one row by column name and adds it to Rows. Nothing checks for an existing key, so
        ' a repeated shubetsu and column pair adds a second row that SelectByKey never reaches.
        Dim dr As DataRow
        dr = dt.NewRow
        dr.Item(MeisaiShubetsu) = ValShubetsu
        dr.Item(MeisaiColNo) = ValColNo
        dr.Item(MaxLengthKokuzei) = ValMaxLenKoku
        dr.Item(MaxLengthChiho) = ValMaxLenChiho
        dt.Rows.Add(dr)
    End Sub
#End Region

End Class
