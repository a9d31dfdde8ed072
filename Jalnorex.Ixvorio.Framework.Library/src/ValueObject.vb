''' <summary>Value types of the filing-form fields (the ePAPFieldAttribute column).</summary>
Public Class ValueObject

    Public Enum ColumnTypes
        [String] = 1
        Numeric = 2
        DateYmd = 3
        Tel = 4
        SystemDefaultTime = 5
    End Enum

End Class
