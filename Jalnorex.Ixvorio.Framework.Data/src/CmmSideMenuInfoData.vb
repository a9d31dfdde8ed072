Namespace Data

    ''' <summary>The side menu layout of a user (table M_CmmSideMenuInfo, one row per user).</summary>
    Public Class CmmSideMenuInfoData
        Inherits DataSet

        ''' <summary>
        ''' Names the set and adds its single table, so M_CmmSideMenuInfo is ready without any
        ''' schema load.
        ''' </summary>
        Public Sub New()
            MyBase.New("CmmSideMenuInfoData")
            Tables.Add(New M_CmmSideMenuInfoDataTable())
        End Sub

        Public ReadOnly Property M_CmmSideMenuInfo As M_CmmSideMenuInfoDataTable
            Get
                ' The table is found by name, which must match the name its constructor passes;
                ' otherwise Tables returns Nothing and so does this property.
                Return DirectCast(Tables("M_CmmSideMenuInfo"), M_CmmSideMenuInfoDataTable)
            End Get
        End Property

        Public Class M_CmmSideMenuInfoDataTable
            Inherits DataTable

            Public Sub New()
                ' This name is the key that the enclosing set's M_CmmSideMenuInfo property looks
                ' up.
                MyBase.New("M_CmmSideMenuInfo")
                Columns.Add("JimushoID", GetType(String))
                Columns.Add("UserID", GetType(String))
                ' This column has no default value, so a new row holds DBNull here until it is
                ' set, and the typed HomeViewKbn getter throws InvalidCastException on that value.
                Columns.Add("HomeViewKbn", GetType(Boolean))
                Columns.Add("HomeSizeWidth", GetType(Integer))
                Columns.Add("HomeSizeHeight", GetType(Integer))
                Columns.Add("CategoryName", GetType(String))
                Columns.Add("ContentsName", GetType(String))
                Columns.Add("SubContentsName", GetType(String))
                ' Because new rows start at False, the typed IsBannerHide getter works on a fresh
                ' row even though it has no null check or raw property.
                Columns.Add("IsBannerHide", GetType(Boolean)).DefaultValue = False
            End Sub

            Public ReadOnly Property Count As Integer
                Get
                    Return Rows.Count
                End Get
            End Property

            Default Public ReadOnly Property Item(ByVal index As Integer) As M_CmmSideMenuInfoRow
                Get
                    ' The cast holds because NewRowFromBuilder makes every row of this table an
                    ' M_CmmSideMenuInfoRow.
                    Return DirectCast(Rows(index), M_CmmSideMenuInfoRow)
                End Get
            End Property

            Public Function NewM_CmmSideMenuInfoRow() As M_CmmSideMenuInfoRow
                ' The new row is detached: it has the table's columns but stays out of Rows until
                ' it is passed to AddM_CmmSideMenuInfoRow.
                Return DirectCast(NewRow(), M_CmmSideMenuInfoRow)
            End Function

            Public Sub AddM_CmmSideMenuInfoRow(ByVal row As M_CmmSideMenuInfoRow)
                ' Rows.Add throws ArgumentException if the row already belongs to a table, this
                ' one included.
                Rows.Add(row)
            End Sub

            Protected Overrides Function GetRowType() As Type
                ' Tells DataTable which row class this table holds.
                Return GetType(M_CmmSideMenuInfoRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                ' DataTable calls this both for NewRow and for loaded rows, so every row comes out
                ' as the typed class.
                Return New M_CmmSideMenuInfoRow(builder)
            End Function
        End Class

        ''' <summary>A row; N&lt;Column&gt; reads or writes the raw value (Nothing or DBNull for null).</summary>
        Public Class M_CmmSideMenuInfoRow
            Inherits DataRow

            ''' <summary>
            ''' Friend, so rows are created only through the table's builder.
            ''' </summary>
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property NJimushoID As Object
                Get
                    ' A null column is returned as DBNull.Value, not as Nothing.
                    Return Me("JimushoID")
                End Get
                Set(ByVal value As Object)
                    ' Nothing is stored as DBNull, so assigning Nothing clears the column; every N
                    ' setter below uses the same mapping.
                    Me("JimushoID") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property NUserID As Object
                Get
                    Return Me("UserID")
                End Get
                Set(ByVal value As Object)
                    Me("UserID") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property HomeViewKbn As Boolean
                Get
                    ' Check NHomeViewKbn against DBNull.Value first, because no IsHomeViewKbnNull
                    ' exists.
                    Return DirectCast(Me("HomeViewKbn"), Boolean)
                End Get
                Set(ByVal value As Boolean)
                    Me("HomeViewKbn") = value
                End Set
            End Property

            Public Property NHomeViewKbn As Object
                Get
                    Return Me("HomeViewKbn")
                End Get
                Set(ByVal value As Object)
                    Me("HomeViewKbn") = If(value, DBNull.Value)
                End Set
            End Property

            Public Property HomeSizeWidth As Integer
                Get
                    ' The column is typed Integer, so the stored box is an Integer and DirectCast
                    ' succeeds; on DBNull it throws, so call IsHomeSizeWidthNull first.
                    Return DirectCast(Me("HomeSizeWidth"), Integer)
                End Get
                Set(ByVal value As Integer)
                    Me("HomeSizeWidth") = value
                End Set
            End Property

            Public Function IsHomeSizeWidthNull() As Boolean
                ' True when the column holds DBNull.
                Return IsNull("HomeSizeWidth")
            End Function

            Public Property HomeSizeHeight As Integer
                Get
                    ' HomeSizeWidth's rule applies here too: test IsHomeSizeHeightNull before
                    ' reading.
                    Return DirectCast(Me("HomeSizeHeight"), Integer)
                End Get
                Set(ByVal value As Integer)
                    Me("HomeSizeHeight") = value
                End Set
            End Property

            Public Function IsHomeSizeHeightNull() As Boolean
                Return IsNull("HomeSizeHeight")
            End Function

            Public Property CategoryName As String
                Get
                    ' This getter throws on DBNull, and CategoryName has no raw N property, so
                    ' IsCategoryNameNull is its only null test.
                    Return DirectCast(Me("CategoryName"), String)
                End Get
                Set(ByVal value As String)
                    Me("CategoryName") = value
                End Set
            End Property

            Public Function IsCategoryNameNull() As Boolean
                Return IsNull("CategoryName")
            End Function

            Public Property ContentsName As String
                Get
                    ' This getter throws on DBNull; use IsContentsNameNull or NContentsName for a
                    ' null-safe read.
                    Return DirectCast(Me("ContentsName"), String)
                End Get
                Set(ByVal value As String)
                    Me("ContentsName") = value
                End Set
            End Property

            Public Property NContentsName As Object
                Get
                    Return Me("ContentsName")
                End Get
                Set(ByVal value As Object)
                    Me("ContentsName") = If(value, DBNull.Value)
                End Set
            End Property

            Public Function IsContentsNameNull() As Boolean
                Return IsNull("ContentsName")
            End Function

            Public Property SubContentsName As String
                Get
                    ' As with ContentsName, use IsSubContentsNameNull or NSubContentsName when the
                    ' value may be null.
                    Return DirectCast(Me("SubContentsName"), String)
                End Get
                Set(ByVal value As String)
                    Me("SubContentsName") = value
                End Set
            End Property

            Public Property NSubContentsName As Object
                Get
                    Return Me("SubContentsName")
                End Get
                Set(ByVal value As Object)
                    Me("SubContentsName") = If(value, DBNull.Value)
                End Set
            End Property

            Public Function IsSubContentsNameNull() As Boolean
                Return IsNull("SubContentsName")
            End Function

            Public Property IsBannerHide As Boolean
                Get
                    ' This getter depends on the False default; a row loaded with a null
                    ' IsBannerHide would throw here.
                    Return DirectCast(Me("IsBannerHide"), Boolean)
                End Get
                Set(ByVal value As Boolean)
                    Me("IsBannerHide") = value
                End Set
            End Property
        End Class

    End Class

End Namespace
