''' <summary>The office master (table M_CmmJimushoInfo); the row reads the office header of the reports.</summary>
Public Class CmmJimushoInfoData
    Inherits DataSet

    ''' <summary>
    ''' MyBase.New sets the DataSetName. The table is added here because the M_CmmJimushoInfo
    ''' property looks it up by name.
    ''' </summary>
    Public Sub New()
        MyBase.New("CmmJimushoInfoData")
        Tables.Add(New M_CmmJimushoInfoDataTable())
    End Sub

    ''' <summary>
    ''' Looks the table up by name on every call. If the table has been removed, Tables returns
    ''' Nothing, and DirectCast of Nothing gives Nothing.
    ''' </summary>
    Public ReadOnly Property M_CmmJimushoInfo() As M_CmmJimushoInfoDataTable
        Get
            Return DirectCast(Tables("M_CmmJimushoInfo"), M_CmmJimushoInfoDataTable)
        End Get
    End Property

    Public Class M_CmmJimushoInfoDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("M_CmmJimushoInfo")
            ' All six columns are String, JimushoID included. The row class has no property for
            ' JimushoID.
            For Each name As String In New String() {"JimushoID", "JimushoName", "ZipCode", "Address1", "Address2", "Tel"}
                Columns.Add(name, GetType(String))
            Next
        End Sub

        ''' <summary>
        ''' Rows(index) throws for an index outside 0 to Count-1. The DirectCast succeeds because
        ''' NewRowFromBuilder makes every row of this table an M_CmmJimushoInfoRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As M_CmmJimushoInfoRow
            Get
                Return DirectCast(Rows(index), M_CmmJimushoInfoRow)
            End Get
        End Property

        Protected Overrides Function GetRowType() As Type
            Return GetType(M_CmmJimushoInfoRow)
        End Function

        ''' <summary>
        ''' Used both by NewRow and when rows are loaded, so every row of the table can be cast to
        ''' M_CmmJimushoInfoRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New M_CmmJimushoInfoRow(builder)
        End Function
    End Class

    ''' <summary>A row; a null column reads as "".</summary>
    Public Class M_CmmJimushoInfoRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' The column is read by name. If the table lacks a column of that name, the DataRow
        ''' indexer throws ArgumentException.
        ''' </summary>
        Public ReadOnly Property JimushoName() As String
            Get
                Return Framework.Library.NullReplace.NStr(Me("JimushoName"))
            End Get
        End Property

        Public ReadOnly Property ZipCode() As String
            Get
                Return Framework.Library.NullReplace.NStr(Me("ZipCode"))
            End Get
        End Property

        Public ReadOnly Property Address1() As String
            Get
                Return Framework.Library.NullReplace.NStr(Me("Address1"))
            End Get
        End Property

        Public ReadOnly Property Address2() As String
            Get
                Return Framework.Library.NullReplace.NStr(Me("Address2"))
            End Get
        End Property

        Public ReadOnly Property Tel() As String
            Get
                Return Framework.Library.NullReplace.NStr(Me("Tel"))
            End Get
        End Property
    End Class

End Class
