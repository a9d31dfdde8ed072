''' <summary>
''' A journal voucher row of M_ZaiShiwakeDenpyo / V_ZaiShiwakeDenpyo: one debit (Kari) and one credit
''' (Kashi) side with account, sub-account, department, tax class and rate, and the amounts.
''' </summary>
Public Class ZaiShiwakeDenpyoRowBase
    Inherits ZaiDataRow

    ''' <summary>
    ''' Both M_ZaiShiwakeDenpyoRow and V_ZaiShiwakeDenpyoRow derive from this class and pass their
    ''' builder up, so the table and the view share one set of N properties.
    ''' </summary>
    Public Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

    ''' <summary>
    ''' Each property reads or writes one column of ZaiShiwakeDenpyoTable.ColumnList by its exact
    ''' name; the types behind them are fixed in that table's constructor, and a name missing from
    ''' the table makes the DataRow indexer throw ArgumentException.
    ''' </summary>
    Public Property NJimushoID As Object
        Get
            Return GetN("JimushoID")
        End Get
        Set(ByVal value As Object)
            SetN("JimushoID", value)
        End Set
    End Property

    Public Property NNaibuID As Object
        Get
            Return GetN("NaibuID")
        End Get
        Set(ByVal value As Object)
            SetN("NaibuID", value)
        End Set
    End Property

    ''' <summary>
    ''' SerialNumber falls to the Integer case of the table constructor, like every ID and Kbn
    ''' column here.
    ''' </summary>
    Public Property NSerialNumber As Object
        Get
            Return GetN("SerialNumber")
        End Get
        Set(ByVal value As Object)
            SetN("SerialNumber", value)
        End Set
    End Property

    ''' <summary>
    ''' DeleteKbn is an Integer column; ZaiShiwakeDenpyoDac.SelectCountByDenpyoDate counts a voucher
    ''' when DeleteKbn is NULL or 0, so assigning Nothing, stored as DBNull.Value, leaves it
    ''' counted.
    ''' </summary>
    Public Property NDeleteKbn As Object
        Get
            Return GetN("DeleteKbn")
        End Get
        Set(ByVal value As Object)
            SetN("DeleteKbn", value)
        End Set
    End Property

    Public Property NKessanKbn As Object
        Get
            Return GetN("KessanKbn")
        End Get
        Set(ByVal value As Object)
            SetN("KessanKbn", value)
        End Set
    End Property

    Public Property NNaibuTorihikiKbn As Object
        Get
            Return GetN("NaibuTorihikiKbn")
        End Get
        Set(ByVal value As Object)
            SetN("NaibuTorihikiKbn", value)
        End Set
    End Property

    Public Property NModeKbn As Object
        Get
            Return GetN("ModeKbn")
        End Get
        Set(ByVal value As Object)
            SetN("ModeKbn", value)
        End Set
    End Property

    ''' <summary>
    ''' DenpyoDate is the only Date column besides LastUpdateTime; the count query compares it
    ''' against a half-open day range, so a time of day stored here still counts for its day.
    ''' </summary>
    Public Property NDenpyoDate As Object
        Get
            Return GetN("DenpyoDate")
        End Get
        Set(ByVal value As Object)
            SetN("DenpyoDate", value)
        End Set
    End Property

    Public Property NDenpyoNumber As Object
        Get
            Return GetN("DenpyoNumber")
        End Get
        Set(ByVal value As Object)
            SetN("DenpyoNumber", value)
        End Set
    End Property

    Public Property NInputSortNumber As Object
        Get
            Return GetN("InputSortNumber")
        End Get
        Set(ByVal value As Object)
            SetN("InputSortNumber", value)
        End Set
    End Property

    Public Property NInputStyleKbn As Object
        Get
            Return GetN("InputStyleKbn")
        End Get
        Set(ByVal value As Object)
            SetN("InputStyleKbn", value)
        End Set
    End Property

    ''' <summary>
    ''' The debit block, KariKamokuNaibuID to KariKingaku, mirrors the credit block from
    ''' KashiKamokuNaibuID to KashiKingaku column for column; in each, everything but the amount is
    ''' an Integer column.
    ''' </summary>
    Public Property NKariKamokuNaibuID As Object
        Get
            Return GetN("KariKamokuNaibuID")
        End Get
        Set(ByVal value As Object)
            SetN("KariKamokuNaibuID", value)
        End Set
    End Property

    Public Property NKariHojoNaibuID As Object
        Get
            Return GetN("KariHojoNaibuID")
        End Get
        Set(ByVal value As Object)
            SetN("KariHojoNaibuID", value)
        End Set
    End Property

    Public Property NKariBumonNaibuID As Object
        Get
            Return GetN("KariBumonNaibuID")
        End Get
        Set(ByVal value As Object)
            SetN("KariBumonNaibuID", value)
        End Set
    End Property

    Public Property NKariInputKbn As Object
        Get
            Return GetN("KariInputKbn")
        End Get
        Set(ByVal value As Object)
            SetN("KariInputKbn", value)
        End Set
    End Property

    Public Property NKariKazeiKbn As Object
        Get
            Return GetN("KariKazeiKbn")
        End Get
        Set(ByVal value As Object)
            SetN("KariKazeiKbn", value)
        End Set
    End Property

    Public Property NKariZeiritsuKbn As Object
        Get
            Return GetN("KariZeiritsuKbn")
        End Get
        Set(ByVal value As Object)
            SetN("KariZeiritsuKbn", value)
        End Set
    End Property

    Public Property NKariSeikyuKbn As Object
        Get
            Return GetN("KariSeikyuKbn")
        End Get
        Set(ByVal value As Object)
            SetN("KariSeikyuKbn", value)
        End Set
    End Property

    ''' <summary>
    ''' KariKingaku, KashiKingaku and Kingaku are the only Decimal columns of the table.
    ''' </summary>
    Public Property NKariKingaku As Object
        Get
            Return GetN("KariKingaku")
        End Get
        Set(ByVal value As Object)
            SetN("KariKingaku", value)
        End Set
    End Property

    Public Property NKashiKamokuNaibuID As Object
        Get
            Return GetN("KashiKamokuNaibuID")
        End Get
        Set(ByVal value As Object)
            SetN("KashiKamokuNaibuID", value)
        End Set
    End Property

    Public Property NKashiHojoNaibuID As Object
        Get
            Return GetN("KashiHojoNaibuID")
        End Get
        Set(ByVal value As Object)
            SetN("KashiHojoNaibuID", value)
        End Set
    End Property

    Public Property NKashiBumonNaibuID As Object
        Get
            Return GetN("KashiBumonNaibuID")
        End Get
        Set(ByVal value As Object)
            SetN("KashiBumonNaibuID", value)
        End Set
    End Property

    Public Property NKashiInputKbn As Object
        Get
            Return GetN("KashiInputKbn")
        End Get
        Set(ByVal value As Object)
            SetN("KashiInputKbn", value)
        End Set
    End Property

    Public Property NKashiKazeiKbn As Object
        Get
            Return GetN("KashiKazeiKbn")
        End Get
        Set(ByVal value As Object)
            SetN("KashiKazeiKbn", value)
        End Set
    End Property

    Public Property NKashiZeiritsuKbn As Object
        Get
            Return GetN("KashiZeiritsuKbn")
        End Get
        Set(ByVal value As Object)
            SetN("KashiZeiritsuKbn", value)
        End Set
    End Property

    Public Property NKashiSeikyuKbn As Object
        Get
            Return GetN("KashiSeikyuKbn")
        End Get
        Set(ByVal value As Object)
            SetN("KashiSeikyuKbn", value)
        End Set
    End Property

    Public Property NKashiKingaku As Object
        Get
            Return GetN("KashiKingaku")
        End Get
        Set(ByVal value As Object)
            SetN("KashiKingaku", value)
        End Set
    End Property

    ''' <summary>
    ''' Kingaku has no Kari or Kashi prefix and follows both sides in ColumnList.
    ''' </summary>
    Public Property NKingaku As Object
        Get
            Return GetN("Kingaku")
        End Get
        Set(ByVal value As Object)
            SetN("Kingaku", value)
        End Set
    End Property

    ''' <summary>
    ''' Tekiyo is one of three String columns, with JimushoID and LastUpdateUserID.
    ''' </summary>
    Public Property NTekiyo As Object
        Get
            Return GetN("Tekiyo")
        End Get
        Set(ByVal value As Object)
            SetN("Tekiyo", value)
        End Set
    End Property

    Public Property NKakuninMarkNaibuID As Object
        Get
            Return GetN("KakuninMarkNaibuID")
        End Get
        Set(ByVal value As Object)
            SetN("KakuninMarkNaibuID", value)
        End Set
    End Property

    ''' <summary>
    ''' RowVersion is typed Byte(); unlike the sub-account ColumnList, the voucher ColumnList
    ''' includes it, so table and view rows both carry it.
    ''' </summary>
    Public Property NRowVersion As Object
        Get
            Return GetN("RowVersion")
        End Get
        Set(ByVal value As Object)
            SetN("RowVersion", value)
        End Set
    End Property

    Public Property NLastUpdateUserID As Object
        Get
            Return GetN("LastUpdateUserID")
        End Get
        Set(ByVal value As Object)
            SetN("LastUpdateUserID", value)
        End Set
    End Property

    Public Property NLastUpdateTime As Object
        Get
            Return GetN("LastUpdateTime")
        End Get
        Set(ByVal value As Object)
            SetN("LastUpdateTime", value)
        End Set
    End Property
End Class

''' <summary>A voucher table with the columns of M_ZaiShiwakeDenpyo.</summary>
Public Class ZaiShiwakeDenpyoTable(Of TRow As ZaiShiwakeDenpyoRowBase)
    Inherits ZaiDataTable(Of TRow)

    ''' <summary>The columns of the table (and of the view V_ZaiShiwakeDenpyo) in their order.</summary>
    Public Const ColumnList As String = "JimushoID, NaibuID, SerialNumber, DeleteKbn, KessanKbn, NaibuTorihikiKbn, ModeKbn, " &
        "DenpyoDate, DenpyoNumber, InputSortNumber, InputStyleKbn, KariKamokuNaibuID, " &
        "KariHojoNaibuID, KariBumonNaibuID, KariInputKbn, KariKazeiKbn, KariZeiritsuKbn, " &
        "KariSeikyuKbn, KariKingaku, KashiKamokuNaibuID, KashiHojoNaibuID, KashiBumonNaibuID, " &
        "KashiInputKbn, KashiKazeiKbn, KashiZeiritsuKbn, KashiSeikyuKbn, KashiKingaku, Kingaku, " &
        "Tekiyo, KakuninMarkNaibuID, RowVersion, LastUpdateUserID, LastUpdateTime"

    ''' <summary>
    ''' Each column's type follows from its name alone, through the Select Case below. Tracing
    ''' KariKazeiKbn: it matches none of the listed names, so it becomes Integer; Kingaku becomes
    ''' Decimal and DenpyoDate Date.
    ''' </summary>
    Public Sub New(ByVal tableName As String)
        MyBase.New(tableName)
        ' Splitting on commas gives names with a leading space, such as " NaibuID"; the Trim on
        ' the next line keeps those spaces out of the column names, or GetN("NaibuID") would find
        ' no column.
        For Each name As String In ColumnList.Split(","c)
            name = name.Trim()
            Select Case name
                Case "JimushoID", "Tekiyo", "LastUpdateUserID"
                    AddColumns(GetType(String), name)
                Case "DenpyoDate", "LastUpdateTime"
                    AddColumns(GetType(Date), name)
                Case "KariKingaku", "KashiKingaku", "Kingaku"
                    AddColumns(GetType(Decimal), name)
                Case "RowVersion"
                    AddColumns(GetType(Byte()), name)
                ' Any name not listed above, such as DeleteKbn or KakuninMarkNaibuID, becomes
                ' Integer; a new column of another type added to ColumnList needs its own Case or
                ' it will be created as Integer.
                Case Else
                    AddColumns(GetType(Integer), name)
            End Select
        Next
    End Sub

End Class

''' <summary>Journal vouchers to be checked or written (table M_ZaiShiwakeDenpyo).</summary>
Public Class ZaiShiwakeDenpyoData
    Inherits DataSet

    ''' <summary>
    ''' The single table is created here under the name M_ZaiShiwakeDenpyo, which the property below
    ''' must look up unchanged.
    ''' </summary>
    Public Sub New()
        MyBase.New("ZaiShiwakeDenpyoData")
        Tables.Add(New M_ZaiShiwakeDenpyoDataTable())
    End Sub

    Public ReadOnly Property M_ZaiShiwakeDenpyo As M_ZaiShiwakeDenpyoDataTable
        Get
            Return DirectCast(Tables("M_ZaiShiwakeDenpyo"), M_ZaiShiwakeDenpyoDataTable)
        End Get
    End Property

    Public Class M_ZaiShiwakeDenpyoDataTable
        Inherits ZaiShiwakeDenpyoTable(Of M_ZaiShiwakeDenpyoRow)

        Public Sub New()
            MyBase.New("M_ZaiShiwakeDenpyo")
        End Sub

        ''' <summary>
        ''' NewRow runs NewRowFromBuilder for TRow, here M_ZaiShiwakeDenpyoRow, so the cast holds;
        ''' the row stays detached, all cells DBNull.Value, until AddM_ZaiShiwakeDenpyoRow.
        ''' </summary>
        Public Function NewM_ZaiShiwakeDenpyoRow() As M_ZaiShiwakeDenpyoRow
            Return DirectCast(NewRow(), M_ZaiShiwakeDenpyoRow)
        End Function

        Public Sub AddM_ZaiShiwakeDenpyoRow(ByVal row As M_ZaiShiwakeDenpyoRow)
            ' Rows.Add refuses, with ArgumentException, a row already in this or another table, so
            ' a row made by NewM_ZaiShiwakeDenpyoRow is added once.
            Rows.Add(row)
        End Sub
    End Class

    Public Class M_ZaiShiwakeDenpyoRow
        Inherits ZaiShiwakeDenpyoRowBase

        ''' <summary>
        ''' Adds nothing to the base row; it exists so that ZaiDataTable can create the concrete
        ''' TRow through this DataRowBuilder constructor.
        ''' </summary>
        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

End Class

''' <summary>Journal vouchers as read through the view V_ZaiShiwakeDenpyo.</summary>
Public Class VZaiShiwakeDenpyoData
    Inherits DataSet

    Public Sub New()
        MyBase.New("VZaiShiwakeDenpyoData")
        ' The view table gets the same columns as M_ZaiShiwakeDenpyo, because both run the
        ' ZaiShiwakeDenpyoTable constructor and differ only in name.
        Tables.Add(New V_ZaiShiwakeDenpyoDataTable())
    End Sub

    Public ReadOnly Property V_ZaiShiwakeDenpyo As V_ZaiShiwakeDenpyoDataTable
        Get
            Return DirectCast(Tables("V_ZaiShiwakeDenpyo"), V_ZaiShiwakeDenpyoDataTable)
        End Get
    End Property

    ''' <summary>
    ''' Unlike M_ZaiShiwakeDenpyoDataTable, this table declares no helpers for making or adding
    ''' rows.
    ''' </summary>
    Public Class V_ZaiShiwakeDenpyoDataTable
        Inherits ZaiShiwakeDenpyoTable(Of V_ZaiShiwakeDenpyoRow)

        Public Sub New()
            MyBase.New("V_ZaiShiwakeDenpyo")
        End Sub
    End Class

    Public Class V_ZaiShiwakeDenpyoRow
        Inherits ZaiShiwakeDenpyoRowBase

        ''' <summary>
        ''' Needed for the same reason as M_ZaiShiwakeDenpyoRow's constructor: rows are created
        ''' through Activator with the builder.
        ''' </summary>
        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

End Class
