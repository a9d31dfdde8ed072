Namespace Data

    ''' <summary>The print item settings of users per report and year (table M_FwkPrintItemSettingUser).</summary>
    Public Class FwkPrintItemSettingUserData
        Inherits DataSet

        ''' <summary>
        ''' The table is added under the name "M_FwkPrintItemSettingUser" here, and the property
        ''' below looks it up by that exact string, so the two names must stay the same.
        ''' </summary>
        Public Sub New()
            MyBase.New("FwkPrintItemSettingUserData")
            Tables.Add(New M_FwkPrintItemSettingUserDataTable())
        End Sub

        Public ReadOnly Property M_FwkPrintItemSettingUser As M_FwkPrintItemSettingUserDataTable
            Get
                ' The cast succeeds because the constructor added an
                ' M_FwkPrintItemSettingUserDataTable under this name. If the table were removed
                ' from Tables, the lookup would give Nothing and so would this property.
                Return DirectCast(Tables("M_FwkPrintItemSettingUser"), M_FwkPrintItemSettingUserDataTable)
            End Get
        End Property

        Public Class M_FwkPrintItemSettingUserDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("M_FwkPrintItemSettingUser")
                Columns.Add("JimushoID", GetType(String))
                Columns.Add("UserID", GetType(String))
                Columns.Add("ClassName", GetType(String))
                Columns.Add("JigyoNendo", GetType(Integer))
                Columns.Add("ItemID", GetType(String))
                Columns.Add("TeishutsuPrintUmu", GetType(Boolean))
                Columns.Add("HikaePrintUmu", GetType(Boolean))
                ' Setting PrimaryKey makes the five columns unique together and disallows DBNull
                ' in them. Adding a second row with the same office, user, class, year and item
                ' throws ConstraintException. TeishutsuPrintUmu and HikaePrintUmu stay outside the
                ' key and may hold DBNull.
                PrimaryKey = New DataColumn() {Columns("JimushoID"), Columns("UserID"), Columns("ClassName"), Columns("JigyoNendo"), Columns("ItemID")}
            End Sub

            Public ReadOnly Property Count As Integer
                Get
                    Return Rows.Count
                End Get
            End Property

            ''' <summary>
            ''' A negative index, or one at or past Count, throws from Rows. The cast holds because
            ''' NewRowFromBuilder creates every row of this table as M_FwkPrintItemSettingUserRow.
            ''' </summary>
            Default Public ReadOnly Property Item(ByVal index As Integer) As M_FwkPrintItemSettingUserRow
                Get
                    Return DirectCast(Rows(index), M_FwkPrintItemSettingUserRow)
                End Get
            End Property

            ''' <summary>
            ''' NewRow goes through NewRowFromBuilder, so it gives the typed row with the table's
            ''' schema. The row stays detached until AddM_FwkPrintItemSettingUserRow adds it, and
            ''' Find cannot see it before then.
            ''' </summary>
            Public Function NewM_FwkPrintItemSettingUserRow() As M_FwkPrintItemSettingUserRow
                Return DirectCast(NewRow(), M_FwkPrintItemSettingUserRow)
            End Function

            Public Sub AddM_FwkPrintItemSettingUserRow(ByVal row As M_FwkPrintItemSettingUserRow)
                ' The primary key and null rules are checked here. A duplicate key, or a key
                ' column left unset, makes the add throw.
                Rows.Add(row)
            End Sub

            Public Function FindByJimushoIDUserIDClassNameJigyoNendoItemID(ByVal jimushoID As String, ByVal userID As String, ByVal className As String, ByVal jigyoNendo As Integer, ByVal itemID As String) As M_FwkPrintItemSettingUserRow
                ' The values must be given in PrimaryKey order. For example, ("J1", "U1", "FormA",
                ' 2023, "I01") matches only the row with all five equal. Find returns Nothing when
                ' no row matches, and DirectCast passes that Nothing through.
                Return DirectCast(Rows.Find(New Object() {jimushoID, userID, className, jigyoNendo, itemID}), M_FwkPrintItemSettingUserRow)
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(M_FwkPrintItemSettingUserRow)
            End Function

            ''' <summary>
            ''' DataTable calls this factory for each row it creates. This is the only place a typed
            ''' row is built, which keeps the casts in Item, NewM_FwkPrintItemSettingUserRow and
            ''' Find valid.
            ''' </summary>
            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New M_FwkPrintItemSettingUserRow(builder)
            End Function
        End Class

        ''' <summary>A row of the table.</summary>
        Public Class M_FwkPrintItemSettingUserRow
            Inherits DataRow

            ''' <summary>
            ''' The constructor is Friend and takes the builder the table supplies. Code outside
            ''' this assembly gets rows only through NewM_FwkPrintItemSettingUserRow.
            ''' </summary>
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property JimushoID As String
                Get
                    ' Each getter casts the stored value directly. A column that still holds
                    ' DBNull throws InvalidCastException, so every column must be set before its
                    ' property is read.
                    Return DirectCast(Me("JimushoID"), String)
                End Get
                Set(ByVal value As String)
                    Me("JimushoID") = value
                End Set
            End Property

            Public Property UserID As String
                Get
                    Return DirectCast(Me("UserID"), String)
                End Get
                Set(ByVal value As String)
                    Me("UserID") = value
                End Set
            End Property

            Public Property ClassName As String
                Get
                    Return DirectCast(Me("ClassName"), String)
                End Get
                Set(ByVal value As String)
                    Me("ClassName") = value
                End Set
            End Property

            Public Property JigyoNendo As Integer
                Get
                    Return DirectCast(Me("JigyoNendo"), Integer)
                End Get
                Set(ByVal value As Integer)
                    Me("JigyoNendo") = value
                End Set
            End Property

            Public Property ItemID As String
                Get
                    Return DirectCast(Me("ItemID"), String)
                End Get
                Set(ByVal value As String)
                    Me("ItemID") = value
                End Set
            End Property

            Public Property TeishutsuPrintUmu As Boolean
                Get
                    ' On a new row both print flags stay DBNull until assigned, because they are
                    ' neither keyed nor given defaults. Reading one before the set throws.
                    Return DirectCast(Me("TeishutsuPrintUmu"), Boolean)
                End Get
                Set(ByVal value As Boolean)
                    Me("TeishutsuPrintUmu") = value
                End Set
            End Property

            Public Property HikaePrintUmu As Boolean
                Get
                    Return DirectCast(Me("HikaePrintUmu"), Boolean)
                End Get
                Set(ByVal value As Boolean)
                    Me("HikaePrintUmu") = value
                End Set
            End Property
        End Class

    End Class

End Namespace
