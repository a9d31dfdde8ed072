Namespace Data

    ''' <summary>The departments (Bumon) of a client's finance data (table M_CmmZaiKomonsakiBumonInfo).</summary>
    Public Class CmmZaiKomonsakiBumonInfoData
        Inherits DataSet

        Public Sub New()
            ' Names the set and adds the one table it holds.
            MyBase.New("CmmZaiKomonsakiBumonInfoData")
            Tables.Add(New M_CmmZaiKomonsakiBumonInfoDataTable())
        End Sub

        Public ReadOnly Property M_CmmZaiKomonsakiBumonInfo As M_CmmZaiKomonsakiBumonInfoDataTable
            Get
                ' The table is looked up by the name its constructor gives; if the two names
                ' differ, this property returns Nothing.
                Return DirectCast(Tables("M_CmmZaiKomonsakiBumonInfo"), M_CmmZaiKomonsakiBumonInfoDataTable)
            End Get
        End Property

        Public Class M_CmmZaiKomonsakiBumonInfoDataTable
            Inherits DataTable

            Public Sub New()
                ' No column has a default value, so each column of a new row starts as DBNull.
                MyBase.New("M_CmmZaiKomonsakiBumonInfo")
                Columns.Add("JimushoID", GetType(String))
                ' NaibuID, BumonNaibuID, SortNumber and ParentBumonNaibuID are Integer, and the
                ' other eight columns are String, including BumonLevel and the Kbn columns.
                Columns.Add("NaibuID", GetType(Integer))
                Columns.Add("BumonNaibuID", GetType(Integer))
                Columns.Add("SortNumber", GetType(Integer))
                Columns.Add("BumonCode", GetType(String))
                Columns.Add("BumonName", GetType(String))
                Columns.Add("Furigana", GetType(String))
                Columns.Add("ParentBumonNaibuID", GetType(Integer))
                ' BumonLevel is text, so ordering rows by it orders strings; for example, "10"
                ' comes before "2".
                Columns.Add("BumonLevel", GetType(String))
                Columns.Add("KyotsuhiBumon", GetType(String))
                Columns.Add("HaifuGakuKbn", GetType(String))
                Columns.Add("JigyoKbn", GetType(String))
            End Sub

            Public ReadOnly Property Count As Integer
                Get
                    Return Rows.Count
                End Get
            End Property

            Default Public ReadOnly Property Item(ByVal index As Integer) As M_CmmZaiKomonsakiBumonInfoRow
                Get
                    ' The cast holds because NewRowFromBuilder creates every row as an
                    ' M_CmmZaiKomonsakiBumonInfoRow.
                    Return DirectCast(Rows(index), M_CmmZaiKomonsakiBumonInfoRow)
                End Get
            End Property

            Public Function NewM_CmmZaiKomonsakiBumonInfoRow() As M_CmmZaiKomonsakiBumonInfoRow
                ' The row stays detached until it is passed to AddM_CmmZaiKomonsakiBumonInfoRow,
                ' and every column is DBNull at this point.
                Return DirectCast(NewRow(), M_CmmZaiKomonsakiBumonInfoRow)
            End Function

            Public Sub AddM_CmmZaiKomonsakiBumonInfoRow(ByVal row As M_CmmZaiKomonsakiBumonInfoRow)
                ' Throws ArgumentException if the row already sits in a table.
                Rows.Add(row)
            End Sub

            Protected Overrides Function GetRowType() As Type
                ' Tells DataTable which row class it holds.
                Return GetType(M_CmmZaiKomonsakiBumonInfoRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                ' DataTable calls this both for NewRow and for loaded rows, so the typed Item cast
                ' never meets a plain DataRow.
                Return New M_CmmZaiKomonsakiBumonInfoRow(builder)
            End Function
        End Class

        ''' <summary>A row; N&lt;Column&gt; reads or writes the raw value (Nothing or DBNull for null).</summary>
        Public Class M_CmmZaiKomonsakiBumonInfoRow
            Inherits DataRow

            ''' <summary>
            ''' Friend, so only the table's builder creates rows.
            ''' </summary>
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property NJimushoID As Object
                Get
                    ' This raw read returns DBNull.Value, not Nothing, when the column is null.
                    Return Me("JimushoID")
                End Get
                Set(ByVal value As Object)
                    ' Nothing becomes DBNull, which clears the column; every N setter below uses
                    ' the same mapping.
                    Me("JimushoID") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property NNaibuID As Object
                Get
                    Return Me("NaibuID")
                End Get
                Set(ByVal value As Object)
                    ' DataRow converts any other value to the column's Integer type, so "12" is
                    ' stored as 12, and a value that cannot be converted throws.
                    Me("NaibuID") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property BumonNaibuID As Integer
                Get
                    ' No IsBumonNaibuIDNull exists, so test NBumonNaibuID against DBNull.Value
                    ' before reading; this cast throws on a null column.
                    Return DirectCast(Me("BumonNaibuID"), Integer)
                End Get
                Set(ByVal value As Integer)
                    Me("BumonNaibuID") = value
                End Set
            End Property

            ''' <summary>
            ''' This raw counterpart of BumonNaibuID is the only way to read or write a null value.
            ''' </summary>
            Public Property NBumonNaibuID As Object
                Get
                    Return Me("BumonNaibuID")
                End Get
                Set(ByVal value As Object)
                    Me("BumonNaibuID") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property NSortNumber As Object
                Get
                    ' SortNumber has only this raw property, so callers cast the Object themselves
                    ' after a DBNull check.
                    Return Me("SortNumber")
                End Get
                Set(ByVal value As Object)
                    Me("SortNumber") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property BumonCode As String
                Get
                    ' Throws on a null BumonCode; NBumonCode gives the raw value for a null-safe
                    ' read.
                    Return DirectCast(Me("BumonCode"), String)
                End Get
                Set(ByVal value As String)
                    Me("BumonCode") = value
                End Set
            End Property

            Public Property NBumonCode As Object
                Get
                    Return Me("BumonCode")
                End Get
                Set(ByVal value As Object)
                    Me("BumonCode") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property BumonName As String
                Get
                    ' BumonCode's rule applies here too: read NBumonName when the name may be
                    ' null.
                    Return DirectCast(Me("BumonName"), String)
                End Get
                Set(ByVal value As String)
                    Me("BumonName") = value
                End Set
            End Property

            Public Property NBumonName As Object
                Get
                    Return Me("BumonName")
                End Get
                Set(ByVal value As Object)
                    Me("BumonName") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property NFurigana As Object
                Get
                    ' Furigana and every column after it are reached only through raw Object
                    ' properties.
                    Return Me("Furigana")
                End Get
                Set(ByVal value As Object)
                    Me("Furigana") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property NParentBumonNaibuID As Object
                Get
                    ' Returns the raw Integer box or DBNull, because no typed ParentBumonNaibuID
                    ' property exists.
                    Return Me("ParentBumonNaibuID")
                End Get
                Set(ByVal value As Object)
                    Me("ParentBumonNaibuID") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property NBumonLevel As Object
                Get
                    Return Me("BumonLevel")
                End Get
                Set(ByVal value As Object)
                    Me("BumonLevel") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property NKyotsuhiBumon As Object
                Get
                    Return Me("KyotsuhiBumon")
                End Get
                Set(ByVal value As Object)
                    Me("KyotsuhiBumon") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property NHaifuGakuKbn As Object
                Get
                    Return Me("HaifuGakuKbn")
                End Get
                Set(ByVal value As Object)
                    Me("HaifuGakuKbn") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property NJigyoKbn As Object
                Get
                    Return Me("JigyoKbn")
                End Get
                Set(ByVal value As Object)
                    ' Like the other String columns written through an N setter, this accepts any
                    ' Object, so a number such as 1 is stored as the text "1".
                    Me("JigyoKbn") = If(value, DBNull.Value)
                End Set
            End Property
        End Class

    End Class

End Namespace
