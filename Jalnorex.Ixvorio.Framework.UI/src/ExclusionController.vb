Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI

    ''' <summary>
    ''' Locks (exclusion) kept in T_FwkExclusion, so that two sign-ins do not work on the same
    ''' office, client or function at once. A lock is held by a sign-in (user and terminal); the
    ''' level says what of the lock's key must match for two locks to meet: always the office,
    ''' NaibuID the client, UserID the user, KAIKEINENDO overlapping fiscal years, and the
    ''' subsystem and function when the parameters name them. A sign-in's own locks stop it only in
    ''' ExclusionCheck with includeOwn (Pckaikei checks so for its own lock before releasing it).
    ''' </summary>
    Public Class ExclusionController

        ''' <summary>The locks of other sign-ins (with includeOwn, this one's too) that meet p at level (CheckResult False when there are any).</summary>
        Public Function ExclusionCheck(ByVal ctx As UserContextData, ByVal p As ExclusionResultData.ExclusionParameters,
                                       ByVal level As ExclusionResultData.ExclusionLevel, Optional ByVal includeOwn As Boolean = False) As ExclusionResultData
            Complete(ctx, p)
            Dim others As New List(Of ExclusionResultData.ExclusionParameters)
            For Each row As DataRow In New UIDac().SelectLocks(p.JimushoID).Rows
                Dim held As ExclusionResultData.ExclusionParameters = ToParameters(row)
                If Not includeOwn AndAlso IsOwn(ctx, row) Then Continue For
                If Meets(p, held, level) Then others.Add(held)
            Next
            Return New ExclusionResultData With {.CheckResult = others.Count = 0, .Record = others.ToArray()}
        End Function

        ''' <summary>Takes the lock p unless another sign-in's lock meets it (then CheckResult is False).</summary>
        Public Function ExclusionRegister(ByVal ctx As UserContextData, ByVal p As ExclusionResultData.ExclusionParameters,
                                          ByVal level As ExclusionResultData.ExclusionLevel, Optional ByVal isWait As Boolean = False) As ExclusionResultData
            Dim result As ExclusionResultData = ExclusionCheck(ctx, p, level)
            If Not result.CheckResult Then Return result
            Complete(ctx, p)
            If String.IsNullOrEmpty(p.ExclusionGuid) Then p.ExclusionGuid = Guid.NewGuid().ToString()
            Call New UIDac().InsertLock(p, LoginController.Instance.TerminalGuid)
            Return result
        End Function

        ''' <summary>Releases this sign-in's locks of p (its client, subsystem and function where given). True when done.</summary>
        Public Function ExclusionRelease(ByVal ctx As UserContextData, ByVal p As ExclusionResultData.ExclusionParameters, Optional ByVal isAll As Boolean = False) As Boolean
            Complete(ctx, p)
            Dim dac As New UIDac()
            For Each row As DataRow In dac.SelectLocks(p.JimushoID).Rows
                If Not IsOwn(ctx, row) Then Continue For
                Dim held As ExclusionResultData.ExclusionParameters = ToParameters(row)
                If p.NaibuID <> 0 AndAlso held.NaibuID <> p.NaibuID Then Continue For
                If Not SameOrOpen(p.SubSystemID, held.SubSystemID) OrElse Not SameOrOpen(p.DetailesFuncID, held.DetailesFuncID) Then Continue For
                dac.DeleteLock(held.ExclusionGuid)
            Next
            Return True
        End Function

        ''' <summary>Fills the office and user of p from the context where p leaves them empty.</summary>
        Private Shared Sub Complete(ByVal ctx As UserContextData, ByRef p As ExclusionResultData.ExclusionParameters)
            If ctx Is Nothing Then Return
            If String.IsNullOrEmpty(p.JimushoID) Then p.JimushoID = ctx.JimushoID
            If String.IsNullOrEmpty(p.UserID) AndAlso ctx.User IsNot Nothing Then p.UserID = ctx.User.UserID
        End Sub

        Private Shared Function IsOwn(ByVal ctx As UserContextData, ByVal row As DataRow) As Boolean
            Dim userID As String = If(ctx Is Nothing OrElse ctx.User Is Nothing, "", ctx.User.UserID)
            Return String.Equals(Convert.ToString(row("UserID")), userID, StringComparison.OrdinalIgnoreCase) AndAlso
                   String.Equals(Convert.ToString(row("TerminalGuid")), LoginController.Instance.TerminalGuid, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function Meets(ByVal p As ExclusionResultData.ExclusionParameters, ByVal held As ExclusionResultData.ExclusionParameters,
                                      ByVal level As ExclusionResultData.ExclusionLevel) As Boolean
            If (level And ExclusionResultData.ExclusionLevel.NAIBUID) <> 0 AndAlso held.NaibuID <> 0 AndAlso held.NaibuID <> p.NaibuID Then Return False
            If (level And ExclusionResultData.ExclusionLevel.UserID) <> 0 AndAlso Not String.Equals(held.UserID, p.UserID, StringComparison.OrdinalIgnoreCase) Then Return False
            If (level And ExclusionResultData.ExclusionLevel.KAIKEINENDO) <> 0 AndAlso Not Overlaps(p.FromNendo, p.ToNendo, held.FromNendo, held.ToNendo) Then Return False
            If Not SameOrOpen(p.SubSystemID, held.SubSystemID) Then Return False
            If Not SameOrOpen(p.DetailesFuncID, held.DetailesFuncID) Then Return False
            Return True
        End Function

        ''' <summary>True when either side names nothing or both name the same.</summary>
        Private Shared Function SameOrOpen(ByVal a As String, ByVal b As String) As Boolean
            If String.IsNullOrEmpty(a) OrElse String.IsNullOrEmpty(b) Then Return True
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function Overlaps(ByVal from1 As Date, ByVal to1 As Date, ByVal from2 As Date, ByVal to2 As Date) As Boolean
            If from1 = Date.MinValue OrElse from2 = Date.MinValue Then Return True
            If to1 = Date.MinValue Then to1 = Date.MaxValue
            If to2 = Date.MinValue Then to2 = Date.MaxValue
            Return from1 <= to2 AndAlso from2 <= to1
        End Function

        Private Shared Function ToParameters(ByVal row As DataRow) As ExclusionResultData.ExclusionParameters
            Dim p As New ExclusionResultData.ExclusionParameters
            p.ExclusionGuid = Convert.ToString(row("ExclusionGuid"))
            p.JimushoID = Convert.ToString(row("JimushoID"))
            p.UserID = Convert.ToString(row("UserID"))
            p.NaibuID = If(IsDBNull(row("NaibuID")), 0, CInt(row("NaibuID")))
            p.SubSystemID = Convert.ToString(row("SubSystemID"))
            p.DetailesFuncID = Convert.ToString(row("DetailesFuncID"))
            p.FromNendo = If(IsDBNull(row("FromNendo")), Date.MinValue, CDate(row("FromNendo")))
            p.ToNendo = If(IsDBNull(row("ToNendo")), Date.MinValue, CDate(row("ToNendo")))
            Return p
        End Function

    End Class

    ''' <summary>The sign-in of this program run: its terminal ID (one per run).</summary>
    Public Class LoginController

        Private Shared ReadOnly s_Instance As New LoginController()

        Public Shared ReadOnly Property Instance As LoginController
            Get
                Return s_Instance
            End Get
        End Property

        Private Sub New()
        End Sub

        ''' <summary>The ID of this sign-in (T_FwkLoginUser.TerminalGuid, T_FwkExclusion.TerminalGuid).</summary>
        Public Property TerminalGuid As String = Guid.NewGuid().ToString()

    End Class

End Namespace
