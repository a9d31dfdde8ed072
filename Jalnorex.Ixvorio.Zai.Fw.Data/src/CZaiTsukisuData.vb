Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>
''' The months of a client's finance year (computed, not stored): one row per month period with its
''' period kind KiKbn (1 the fiscal year, 0 the three months after its end), the calendar month
''' Tsuki, the month's place in its period Tsukisu (1, 2, ...), its first and last day, and whether
''' journal vouchers were entered in it.
''' </summary>
Public Class CZaiTsukisuData
    Inherits DataSet

    Public Sub New()
        MyBase.New("CZaiTsukisuData")
        Tables.Add(New C_ZaiTsukisuDataTable())
    End Sub

    Public ReadOnly Property C_ZaiTsukisu As C_ZaiTsukisuDataTable
        Get
            Return DirectCast(Tables("C_ZaiTsukisu"), C_ZaiTsukisuDataTable)
        End Get
    End Property

    Public Class C_ZaiTsukisuDataTable
        Inherits ZaiDataTable(Of C_ZaiTsukisuRow)

        Public Sub New()
            MyBase.New("C_ZaiTsukisu")
            AddColumns(GetType(Integer), "KiKbn", "Tsuki", "Tsukisu")
            AddColumns(GetType(Date), "KikanFrom", "KikanTo")
            AddColumns(GetType(Boolean), "ShiwakeInputUmu")
        End Sub

        Public Function AddC_ZaiTsukisuRow(ByVal kiKbn As Integer, ByVal tsuki As Integer, ByVal tsukisu As Integer,
                                           ByVal kikanFrom As Date, ByVal kikanTo As Date, ByVal shiwakeInputUmu As Boolean) As C_ZaiTsukisuRow
            Return DirectCast(Rows.Add(kiKbn, tsuki, tsukisu, kikanFrom, kikanTo, shiwakeInputUmu), C_ZaiTsukisuRow)
        End Function
    End Class

    Public Class C_ZaiTsukisuRow
        Inherits ZaiDataRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public ReadOnly Property KiKbn As Integer
            Get
                Return NInt(GetN("KiKbn"))
            End Get
        End Property

        Public ReadOnly Property Tsuki As Integer
            Get
                Return NInt(GetN("Tsuki"))
            End Get
        End Property

        Public ReadOnly Property Tsukisu As Integer
            Get
                Return NInt(GetN("Tsukisu"))
            End Get
        End Property

        Public ReadOnly Property KikanFrom As Date
            Get
                Return CDate(GetN("KikanFrom"))
            End Get
        End Property

        Public ReadOnly Property KikanTo As Date
            Get
                Return CDate(GetN("KikanTo"))
            End Get
        End Property

        Public ReadOnly Property ShiwakeInputUmu As Boolean
            Get
                Return NBool(GetN("ShiwakeInputUmu"))
            End Get
        End Property
    End Class

End Class
