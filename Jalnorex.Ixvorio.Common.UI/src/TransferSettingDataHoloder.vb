' Carries an old-format settings DataSet and a base data version number between the UI and a
' service. Every table access first calls CreateSettingDataTableInstance, which lazily creates the
' DataSet, the KOJIN.TBL table and the SOZOKU.TBL table with its one string column. Reading
' returns the live SOZOKU.TBL table. Writing replaces that table's rows with the given table's
' rows and then commits.
Imports System.ComponentModel

''' <summary>
''' 旧プログラム独自設定のServiceGwとのデータの受渡が可能です。
''' </summary>
Public Class TransferSettingDataHoloder
    Inherits Framework.UI.DataHolder

    ''' <summary>
    ''' 旧プログラムの設定データ
    ''' </summary>
    ''' <remarks>設定データはデータセットで返り、内部構造は旧プログラムの構造のまま利用可能です
    ''' null（Nothing）が返っても処理を継続します。
    ''' </remarks>
    Private m_SettingDataSet As DataSet = Nothing

    ''' <summary>
    ''' 旧プログラム独自設定のServiceGwとのデータの受渡が可能
    ''' </summary>
    Public Property SettingDataSet() As DataSet
        Get
            Return m_SettingDataSet
        End Get
        Set(ByVal value As DataSet)
            m_SettingDataSet = value
        End Set
    End Property

    ''' <summary>
    ''' 現在の基データバージョン
    ''' </summary>
    ''' <remarks>config.datから基データのバージョンを受け取ります。
    ''' 内容の有無はサービス側で行っています。
    ''' 双方向
    ''' </remarks>
    Private m_KktDataVersion As Integer = 0
    ''' <summary>
    ''' Starts at 0 until a caller sets it. The holder itself never reads or changes the value.
    ''' </summary>
    Public Property KktDataVersion() As Integer
        Get
            Return m_KktDataVersion
        End Get
        Set(ByVal value As Integer)
            m_KktDataVersion = value
        End Set
    End Property


#Region "データ読み込みメソッド"

    ''' <summary>
    ''' 相続贈与設定データの読み込みを行います。
    ''' </summary>
    Public Function GetSozokuZoyoSettingData() As System.Data.DataTable

        '設定データがnothingなら作成します
        CreateSettingDataTableInstance()

        Dim dt As System.Data.DataTable
        ' This is the table held inside SettingDataSet, not a copy, so edits the caller makes to
        ' it change the held data directly.
        dt = SettingDataSet.Tables(TransferSettingDataHoloder.SettingTableNameSozokuZoyo)
        GetSozokuZoyoSettingData = dt

    End Function

    ''' <summary>
    ''' 相続贈与設定の再設定をします。
    ''' </summary>
    Public Sub SetSozokuZoyoSettingData(ByVal dest As DataTable)

        '設定データがnothingなら作成します
        CreateSettingDataTableInstance()

        '設定
        If SettingDataSet.Tables(TransferSettingDataHoloder.SettingTableNameSozokuZoyo) IsNot dest Then SettingDataSet.Tables(TransferSettingDataHoloder.SettingTableNameSozokuZoyo).Clear()
        ' The Clear is skipped when dest is the held table itself, because clearing would also
        ' empty the source before the merge. After the merge, AcceptChanges marks every row
        ' Unchanged.
        SettingDataSet.Tables(TransferSettingDataHoloder.SettingTableNameSozokuZoyo).Merge(dest)

        '内容変更をコミット
        SettingDataSet.AcceptChanges()

    End Sub

    ''' <summary>
    ''' 設定データのインスタンスを生成します。
    ''' </summary>
    Private Function CreateSettingDataTableInstance() As Boolean

        'この関数の戻り値
        Dim rtn As Boolean = False

        '設定データDataSetがNothingならインスタンス生成
        If SettingDataSet Is Nothing Then
            ' Example: if SettingDataSet is Nothing, it becomes an empty DataSet, both tables are
            ' added, and the function returns True.
            SettingDataSet = New DataSet
            rtn = True
        End If

        '相続贈与設定が含まれているかチェック
        If Not SettingDataSet.Tables.Contains(TransferSettingDataHoloder.SettingTableNameSozokuZoyo) Then
            '相続贈与のテーブルを作成
            '個人申告設定がないなら、個人申告設定を付け加える。
            If Not SettingDataSet.Tables.Contains(TransferSettingDataHoloder.SettingTableNameKojinShinkoku) Then
                ' KOJIN.TBL is added with no columns, and only when SOZOKU.TBL is also missing. A
                ' DataSet that already has SOZOKU.TBL is never given KOJIN.TBL.
                SettingDataSet.Tables.Add(New DataTable(TransferSettingDataHoloder.SettingTableNameKojinShinkoku))
            End If

            SettingDataSet.Tables.Add(New DataTable(TransferSettingDataHoloder.SettingTableNameSozokuZoyo))

            '各Tableにカラムを持たせる
            SettingDataSet.Tables(TransferSettingDataHoloder.SettingTableNameSozokuZoyo).Columns.Add(TransferSettingDataHoloder.SettingColumnNameSozokuZoyo, GetType(System.String))

            ' If SOZOKU.TBL already existed, its columns are left as they are and the
            ' KbnTransferShijiSzk column is not checked for.
            rtn = True

        End If

        'データの内容を変更があったならば、変更をコミット
        If rtn Then SettingDataSet.AcceptChanges()

        ' The result is True when anything was created. Both callers in this class ignore it.
        Return rtn

    End Function

    ''' <summary>
    ''' 相続贈与設定テーブル名
    ''' </summary>
    Public Shared ReadOnly SettingTableNameSozokuZoyo As String = "SOZOKU.TBL"
    ''' <summary>
    ''' These names are the keys used to find tables in SettingDataSet.Tables.
    ''' </summary>
    Public Shared ReadOnly SettingTableNameKojinShinkoku As String = "KOJIN.TBL"

    ''' <summary>
    ''' 相続贈与Tableのカラム名
    ''' </summary>
    Public Shared ReadOnly SettingColumnNameSozokuZoyo As String = "KbnTransferShijiSzk"

#End Region

End Class
