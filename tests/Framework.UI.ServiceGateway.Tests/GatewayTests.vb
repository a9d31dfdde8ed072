Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Probe.UI.ServiceGateway
Imports Xunit

Namespace Probe.BusinessLogic
    ''' <summary>The logic that ProbeLogicGW reaches by the naming rule (in this assembly).</summary>
    Public Class ProbeLogic
        ''' <summary>
        ''' Two overloads share this name, and the gateway must choose by argument count. Three
        ''' arguments reach this one, while an Object array holding one element reaches the next.
        ''' </summary>
        Public Function Join(ByVal user As UserContextData, ByVal a As String, ByVal b As Integer) As String
            Return user.JimushoID & "|" & a & "|" & b.ToString()
        End Function

        Public Function Join(ByVal user As UserContextData, ByVal a As String) As String
            Return "one:" & a
        End Function

        ''' <summary>
        ''' The exception must come out of Invoke as the same type with the same message.
        ''' Assert.Throws checks the exact type.
        ''' </summary>
        Public Sub Fail(ByVal user As UserContextData)
            Throw New InvalidOperationException("probe")
        End Sub

        Public Function Touch(ByVal user As UserContextData) As String
            ' The caller's context must still show 0 afterwards, so the logic receives a copy, not
            ' the caller's object.
            user.Komonsaki.NaibuID = 99
            Return user.JimushoID
        End Function
    End Class
End Namespace

Namespace Probe.UI.ServiceGateway
    ''' <summary>
    ''' It has no members of its own. The tests show that ServiceGatewayBase uses the gateway's type
    ''' to reach ProbeLogic.
    ''' </summary>
    Public Class ProbeLogicGW
        Inherits ServiceGatewayBase
    End Class
End Namespace

Public Class GatewayTests

    Private Shared Function Ctx() As UserContextData
        Return New UserContextData With {.JimushoID = "Jalnorex00"}
    End Function

    <Fact>
    Public Sub InvokeCallsTheNamedMethodWithTheContextFirstAndTheArgumentsInOrder()
        Dim gw As New ProbeLogicGW
        Assert.Equal("Jalnorex00|a|2", gw.Invoke(Ctx(), "Join", "a", 2))
        Assert.Equal("one:a", gw.Invoke(Ctx(), "Join", New Object() {"a"}))
    End Sub

    <Fact>
    Public Sub InvokeOfAnUnknownMethodThrowsAndALogicErrorComesOutAsItself()
        Dim gw As New ProbeLogicGW
        Assert.Throws(Of MissingMethodException)(Function() gw.Invoke(Ctx(), "NoSuchMethod", "a"))
        ' A call with one argument too many finds no overload and throws like an unknown name.
        Assert.Throws(Of MissingMethodException)(Function() gw.Invoke(Ctx(), "Join", "a", 2, 3))
        Dim ex As InvalidOperationException = Assert.Throws(Of InvalidOperationException)(Function() gw.Invoke(Ctx(), "Fail"))
        Assert.Equal("probe", ex.Message)
    End Sub

    <Fact>
    Public Sub TheLogicWorksOnACopyOfTheContext()
        Dim user As UserContextData = Ctx()
        Assert.Equal("Jalnorex00", New ProbeLogicGW().Invoke(user, "Touch"))
        Assert.Equal(0, user.Komonsaki.NaibuID)
    End Sub

    <Fact>
    Public Sub MessagePlaceholdersAreFilledFromKeyValuePairs()
        ' Entries are read in key and value pairs. {SYORINAME} is filled, {vbCrLf} becomes a line
        ' break, and {UNSET}, which has no value, is removed.
        Dim params As MessageParameter() = FwkMessageInfoLogic.ToMessageParameters({"SYORINAME", "復旧", "", "ignored", "1"})
        Assert.Equal("復旧を続けます。" & vbCrLf & "よろしいですか？",
                     FwkMessageInfoLogic.FillParameters("{SYORINAME}を続けます。{vbCrLf}{UNSET}よろしいですか？", params))
    End Sub

    ''' <summary>Through Framework.BusinessLogic.dll (loaded by file name) to M_FwkMessage of the stand-in.</summary>
    <Fact>
    Public Sub MessageGatewayReadsTheMessageMaster()
        ' After the message ID come key and value arguments for the placeholders. An unknown ID
        ' gives Nothing from GetMessageInfoEX.
        Dim msg As MessageInfoData = New FwkMessageInfoLogicGW().GetMessageInfo(Ctx(), "ALL_END_001", "SYORINAME", "一括バックアップ", "", "", "", "")
        Assert.Equal(1, msg.MessageLevel)
        Assert.Equal("一括バックアップが終了しました。", msg.MessageContents)
        Assert.Null(New FwkMessageInfoLogicGW().GetMessageInfoEX(Ctx(), "No_Such_Message", Nothing))
    End Sub

End Class
