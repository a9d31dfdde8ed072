Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>The client's accounts (table M_ZaiKanjoKamoku, all its columns as read).</summary>
Public Class ZaiKanjoKamokuData
    Inherits DataSet

    ''' <summary>
    ''' The table added here is the only one in the set, and the property below fetches it back by
    ''' the name the table's constructor passes to MyBase.New, so the two names must stay equal.
    ''' </summary>
    Public Sub New()
        MyBase.New("ZaiKanjoKamokuData")
        Tables.Add(New M_ZaiKanjoKamokuDataTable())
    End Sub

    Public ReadOnly Property M_ZaiKanjoKamoku As M_ZaiKanjoKamokuDataTable
        Get
            ' Tables(name) yields Nothing for an unknown name and DirectCast lets Nothing through,
            ' so a mismatched name shows up here as Nothing, not as an exception.
            Return DirectCast(Tables("M_ZaiKanjoKamoku"), M_ZaiKanjoKamokuDataTable)
        End Get
    End Property

    Public Class M_ZaiKanjoKamokuDataTable
        Inherits ZaiDataTable(Of M_ZaiKanjoKamokuRow)

        ''' <summary>
        ''' No columns are declared, so the table starts with none; the getters of
        ''' M_ZaiKanjoKamokuRow work only once columns of those names exist, since the DataRow
        ''' indexer throws ArgumentException for a name the table lacks.
        ''' </summary>
        Public Sub New()
            MyBase.New("M_ZaiKanjoKamoku")
        End Sub
    End Class

    Public Class M_ZaiKanjoKamokuRow
        Inherits ZaiDataRow

        ''' <summary>
        ''' ZaiDataTable.NewRowFromBuilder creates rows through Activator with one DataRowBuilder
        ''' argument, so this public constructor has to stay; without it row creation fails with
        ''' MissingMethodException.
        ''' </summary>
        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public ReadOnly Property KamokuNaibuID As Integer
            Get
                ' GetN returns the raw cell, DBNull.Value for a NULL, and NInt produces the
                ' Integer; what a NULL turns into is decided there.
                Return NInt(GetN("KamokuNaibuID"))
            End Get
        End Property

        Public ReadOnly Property KamokuName As String
            Get
                Return NStr(GetN("KamokuName"))
            End Get
        End Property

        ''' <summary>True when the account takes project (construction job) amounts.</summary>
        Public ReadOnly Property ProjectShiyoKbn As Boolean
            Get
                Return NBool(GetN("ProjectShiyoKbn"))
            End Get
        End Property
    End Class

End Class

''' <summary>The client's sub-accounts (table M_ZaiHojoKamoku); new rows are made here by the callers.</summary>
Public Class ZaiHojoKamokuData
    Inherits DataSet

    Public Sub New()
        MyBase.New("ZaiHojoKamokuData")
        Tables.Add(New M_ZaiHojoKamokuDataTable())
    End Sub

    Public ReadOnly Property M_ZaiHojoKamoku As M_ZaiHojoKamokuDataTable
        Get
            Return DirectCast(Tables("M_ZaiHojoKamoku"), M_ZaiHojoKamokuDataTable)
        End Get
    End Property

    Public Class M_ZaiHojoKamokuDataTable
        Inherits ZaiDataTable(Of M_ZaiHojoKamokuRow)

        ''' <summary>The columns of M_ZaiHojoKamoku that are read and written (RowVersion left out).</summary>
        Public Const ColumnList As String = "JimushoID, NaibuID, KamokuNaibuID, HojoNaibuID, HojoCode, HojoName, HyojiName, Furigana, " &
            "KazeiKbn, ZeirituKbn, ZeiritsuHenkoKbn, InputKbn, SeikyuKbn, LastUpdateUserID, LastUpdateTime"

        ''' <summary>
        ''' Columns are added with the names and in the order of ColumnList, which ZaiHojoKamokuDac
        ''' splices into its SELECT, so a column added to or dropped from one has to change in the
        ''' other too. JimushoID, the code and name columns and LastUpdateUserID are String, the IDs
        ''' and Kbn values Integer, LastUpdateTime Date.
        ''' </summary>
        Public Sub New()
            MyBase.New("M_ZaiHojoKamoku")
            AddColumns(GetType(String), "JimushoID")
            AddColumns(GetType(Integer), "NaibuID", "KamokuNaibuID", "HojoNaibuID")
            AddColumns(GetType(String), "HojoCode", "HojoName", "HyojiName", "Furigana")
            AddColumns(GetType(Integer), "KazeiKbn", "ZeirituKbn", "ZeiritsuHenkoKbn", "InputKbn", "SeikyuKbn")
            AddColumns(GetType(String), "LastUpdateUserID")
            AddColumns(GetType(Date), "LastUpdateTime")
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, which builds an M_ZaiHojoKamokuRow, so the cast
        ''' holds. The row comes back detached, every cell DBNull.Value since no column sets a
        ''' DefaultValue, and stays outside the table until AddM_ZaiHojoKamokuRow.
        ''' </summary>
        Public Function NewM_ZaiHojoKamokuRow() As M_ZaiHojoKamokuRow
            Return DirectCast(NewRow(), M_ZaiHojoKamokuRow)
        End Function

        Public Sub AddM_ZaiHojoKamokuRow(ByVal row As M_ZaiHojoKamokuRow)
            ' Rows.Add throws ArgumentException for a row that already belongs to this or another
            ' table, so each row from NewM_ZaiHojoKamokuRow is added once.
            Rows.Add(row)
        End Sub
    End Class

    Public Class M_ZaiHojoKamokuRow
        Inherits ZaiDataRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' The typed read-only getters and the N-prefixed Object properties cover the same columns:
        ''' the first convert the value for reading, the second carry the raw value so a new row can
        ''' be filled column by column.
        ''' </summary>
        Public ReadOnly Property KamokuNaibuID As Integer
            Get
                Return NInt(GetN("KamokuNaibuID"))
            End Get
        End Property

        Public ReadOnly Property HojoNaibuID As Integer
            Get
                Return NInt(GetN("HojoNaibuID"))
            End Get
        End Property

        Public ReadOnly Property HojoCode As String
            Get
                Return NStr(GetN("HojoCode"))
            End Get
        End Property

        Public ReadOnly Property HojoName As String
            Get
                Return NStr(GetN("HojoName"))
            End Get
        End Property

        Public ReadOnly Property HyojiName As String
            Get
                Return NStr(GetN("HyojiName"))
            End Get
        End Property

        ''' <summary>
        ''' Reading gives DBNull.Value, not Nothing, for an empty cell; assigning Nothing stores
        ''' DBNull.Value through SetN.
        ''' </summary>
        Public Property NJimushoID As Object
            Get
                Return GetN("JimushoID")
            End Get
            Set(ByVal value As Object)
                SetN("JimushoID", value)
            End Set
        End Property

        ''' <summary>
        ''' NaibuID is an Integer column, so a value that does not convert, such as "abc", makes the
        ''' DataRow indexer throw ArgumentException. With JimushoID it names the client-year that
        ''' every Zai DAC filters on.
        ''' </summary>
        Public Property NNaibuID As Object
            Get
                Return GetN("NaibuID")
            End Get
            Set(ByVal value As Object)
                SetN("NaibuID", value)
            End Set
        End Property

        Public Property NKamokuNaibuID As Object
            Get
                Return GetN("KamokuNaibuID")
            End Get
            Set(ByVal value As Object)
                SetN("KamokuNaibuID", value)
            End Set
        End Property

        ''' <summary>
        ''' KamokuNaibuID and HojoNaibuID together order the rows ZaiHojoKamokuDac reads, each
        ''' sub-account sorted within its account.
        ''' </summary>
        Public Property NHojoNaibuID As Object
            Get
                Return GetN("HojoNaibuID")
            End Get
            Set(ByVal value As Object)
                SetN("HojoNaibuID", value)
            End Set
        End Property

        Public Property NHojoCode As Object
            Get
                Return GetN("HojoCode")
            End Get
            Set(ByVal value As Object)
                SetN("HojoCode", value)
            End Set
        End Property

        Public Property NHojoName As Object
            Get
                Return GetN("HojoName")
            End Get
            Set(ByVal value As Object)
                SetN("HojoName", value)
            End Set
        End Property

        Public Property NHyojiName As Object
            Get
                Return GetN("HyojiName")
            End Get
            Set(ByVal value As Object)
                SetN("HyojiName", value)
            End Set
        End Property

        Public Property NFurigana As Object
            Get
                Return GetN("Furigana")
            End Get
            Set(ByVal value As Object)
                SetN("Furigana", value)
            End Set
        End Property

        Public Property NKazeiKbn As Object
            Get
                Return GetN("KazeiKbn")
            End Get
            Set(ByVal value As Object)
                SetN("KazeiKbn", value)
            End Set
        End Property

        ''' <summary>
        ''' The column is spelled ZeirituKbn, while the next column and the voucher columns spell
        ''' Zeiritsu; GetN and SetN pass the name exactly as written here.
        ''' </summary>
        Public Property NZeirituKbn As Object
            Get
                Return GetN("ZeirituKbn")
            End Get
            Set(ByVal value As Object)
                SetN("ZeirituKbn", value)
            End Set
        End Property

        Public Property NZeiritsuHenkoKbn As Object
            Get
                Return GetN("ZeiritsuHenkoKbn")
            End Get
            Set(ByVal value As Object)
                SetN("ZeiritsuHenkoKbn", value)
            End Set
        End Property

        Public Property NInputKbn As Object
            Get
                Return GetN("InputKbn")
            End Get
            Set(ByVal value As Object)
                SetN("InputKbn", value)
            End Set
        End Property

        ''' <summary>
        ''' SeikyuKbn is the last Integer column of ColumnList; LastUpdateUserID and LastUpdateTime
        ''' have columns but no properties on this row.
        ''' </summary>
        Public Property NSeikyuKbn As Object
            Get
                Return GetN("SeikyuKbn")
            End Get
            Set(ByVal value As Object)
                SetN("SeikyuKbn", value)
            End Set
        End Property
    End Class

End Class

''' <summary>The client's finance settings (table M_ZaiBasicInfo, all its columns as read).</summary>
Public Class ZaiBasicInfoData
    Inherits DataSet

    Public Sub New()
        MyBase.New("ZaiBasicInfoData")
        ' As with the accounts table, no columns are declared; ProjectKanriShiyoKbn below needs a
        ' column of that name in the filled table.
        Tables.Add(New M_ZaiBasicInfoDataTable())
    End Sub

    Public ReadOnly Property M_ZaiBasicInfo As M_ZaiBasicInfoDataTable
        Get
            Return DirectCast(Tables("M_ZaiBasicInfo"), M_ZaiBasicInfoDataTable)
        End Get
    End Property

    Public Class M_ZaiBasicInfoDataTable
        Inherits ZaiDataTable(Of M_ZaiBasicInfoRow)

        Public Sub New()
            MyBase.New("M_ZaiBasicInfo")
        End Sub
    End Class

    Public Class M_ZaiBasicInfoRow
        Inherits ZaiDataRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>True when the client keeps project (construction job) accounts.</summary>
        Public ReadOnly Property ProjectKanriShiyoKbn As Boolean
            Get
                Return NBool(GetN("ProjectKanriShiyoKbn"))
            End Get
        End Property
    End Class

End Class

''' <summary>The client's tax classes (table M_ZaiKazeiKbn: KazeiKbn, ShiwakeKazeiName).</summary>
Public Class ZaiKazeiKbnData
    Inherits DataSet

    Public Sub New()
        MyBase.New("ZaiKazeiKbnData")
        ' Tables.Add with a name creates a plain DataTable with no columns, so its rows are
        ' untyped DataRow reached only through Tables("M_ZaiKazeiKbn") and column names.
        Tables.Add("M_ZaiKazeiKbn")
    End Sub
End Class

''' <summary>The tax classes the client may use in journals (table M_ZaiKazeiKbnSettei: KazeiKbn, ShiyoKbn).</summary>
Public Class ZaiKazeiKbnSetteiData
    Inherits DataSet

    Public Sub New()
        MyBase.New("ZaiKazeiKbnSetteiData")
        ' Same pattern: an untyped table without columns, looked up by the name
        ' M_ZaiKazeiKbnSettei.
        Tables.Add("M_ZaiKazeiKbnSettei")
    End Sub
End Class

''' <summary>The tax rates (table M_ZaiZeiritsu: ZeiritsuKbn, ZeiritsuName).</summary>
Public Class ZaiZeiritsuData
    Inherits DataSet

    Public Sub New()
        MyBase.New("ZaiZeiritsuData")
        ' Same pattern for M_ZaiZeiritsu; ZaiZeiritsuDac reads it without the client filter.
        Tables.Add("M_ZaiZeiritsu")
    End Sub
End Class
