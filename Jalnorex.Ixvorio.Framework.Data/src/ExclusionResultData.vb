Namespace Data

    ''' <summary>
    ''' Result of a lock (exclusion) request: CheckResult is True when the lock was taken or is
    ''' free; Record holds the rows of the locks that are in the way.
    ''' </summary>
    <Serializable()>
    Public Class ExclusionResultData
        Inherits ResultData

        Public Property CheckResult As Boolean = True

        ''' <summary>The locks held by others that are in the way (none when CheckResult is True).</summary>
        Public Property Record As ExclusionParameters() = New ExclusionParameters() {}

        ''' <summary>What a lock covers. Several are combined with Or.</summary>
        <Flags()>
        Public Enum ExclusionLevel
            NAIBUID = 1
            JIMUSHOID = 2
            UserID = 4
            LoginKey = 8
            KAIKEINENDO = 16
            SYSTEMKAIKEINENDO = 32
            FunctionLevel = 64
            SubSystemLevel = 128
            Section = 256
            ExToUser = 512
            ' The client within the office for its base fiscal years.
            LOCK_3 = NAIBUID Or JIMUSHOID Or KAIKEINENDO
            帳票出力中 = 1024
        End Enum

        ''' <summary>The lock's key and owner.</summary>
        <Serializable()>
        Public Structure ExclusionParameters
            Public ExclusionGuid As String
            Public JimushoID As String
            Public NaibuID As Integer
            Public UserID As String
            Public SubSystemID As String
            Public DetailesFuncID As String
            Public FromNendo As Date
            Public ToNendo As Date
            Public SystemFromNendo As Date
            Public SystemToNendo As Date
        End Structure

    End Class

End Namespace
