Namespace Data

    ''' <summary>One line of the My Number access log.</summary>
    <Serializable()>
    Public Class CmmNumberLogInfoInputData
        Public Property Shoribi As Date
        Public Property Shori As String
        Public Property AccountName As String
        Public Property KomonsakiID As String
        Public Property KomonsakiName As String
        Public Property Naiyo As String
        Public Property Biko As String()
    End Class

    <Serializable()>
    Public Class CmmNumberLogInfoCollection
        Inherits List(Of CmmNumberLogInfoInputData)
    End Class

    ''' <summary>The tool-tip setting the form designer gives a sheet (holds no entries here).</summary>
    Public Class SheetToolTipDataCollection
    End Class

    ''' <summary>The online storage account of a sign-in (ReturnCode "00" = success).</summary>
    <Serializable()>
    Public Class StorageAccountModel
        Public Property ReturnCode As String
        Public Property Account As String
    End Class

    ''' <summary>The backup file found in an online storage folder (ReturnCode "00" = found).</summary>
    <Serializable()>
    Public Class StorageFileDetailModel
        Public Property ReturnCode As String
        Public Property FileName As String
        Public Property FileSize As Long
        Public Property LastWriteTime As Date
    End Class

End Namespace
