''' <summary>
''' A table of the Zai typed data sets: its rows are TRow, it can be indexed (table(0)), counted and
''' walked with For Each, as the callers do with the generated typed tables.
''' </summary>
Public Class ZaiDataTable(Of TRow As ZaiDataRow)
    Inherits DataTable
    Implements IEnumerable

    Public Sub New(ByVal tableName As String)
        MyBase.New(tableName)
    End Sub

    ''' <summary>Adds columns of one type (the tables whose rows are made here declare their columns).</summary>
    Protected Sub AddColumns(ByVal type As Type, ByVal ParamArray names As String())
        For Each name As String In names
            Columns.Add(name, type)
        Next
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Rows.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As TRow
        Get
            Return DirectCast(Rows(index), TRow)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Rows.GetEnumerator()
    End Function

    Protected Overrides Function GetRowType() As Type
        Return GetType(TRow)
    End Function

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return DirectCast(Activator.CreateInstance(GetType(TRow), New Object() {builder}), TRow)
    End Function

End Class

''' <summary>A row of a Zai typed table. N&lt;Column&gt; members read or write the raw value (Nothing is stored as DBNull).</summary>
Public Class ZaiDataRow
    Inherits DataRow

    Public Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

    Protected Function GetN(ByVal column As String) As Object
        Return Me(column)
    End Function

    Protected Sub SetN(ByVal column As String, ByVal value As Object)
        Me(column) = If(value, DBNull.Value)
    End Sub

End Class
