Imports System.Text.RegularExpressions
Imports Jalnorex.Ixvorio.Framework.Data

Namespace BusinessLogic

    ''' <summary>
    ''' The message master M_FwkMessage. A text's {KEY} placeholders are filled from the values
    ''' passed with KEY; {vbCrLf} not given a value is a line break, and any other placeholder
    ''' left without a value is removed.
    ''' </summary>
    Public Class FwkMessageInfoLogic
        Inherits BusinessLogicBase

        ''' <summary>The message with its placeholders filled from (key, value) pairs: key1, value1, key2, value2 ...; Nothing when the ID is not in the master.</summary>
        Public Function GetMessageInfo(ByVal user As UserContextData, ByVal messageID As String, ByVal ParamArray parameters As String()) As MessageInfoData
            Return GetMessageInfoEX(user, messageID, ToMessageParameters(parameters))
        End Function

        ''' <summary>The message with its placeholders filled from the parameters; Nothing when the ID is not in the master.</summary>
        Public Function GetMessageInfoEX(ByVal user As UserContextData, ByVal messageID As String, ByVal parameters As MessageParameter()) As MessageInfoData
            Dim ds As DataSet = New FwkGatewayDac().Query("SELECT MessageID, MessageLevel, MessageTitle, MessageContents FROM M_FwkMessage WHERE MessageID = @MessageID",
                                                         "@MessageID", messageID)
            If ds.Tables(0).Rows.Count = 0 Then Return Nothing
            Dim r As DataRow = ds.Tables(0).Rows(0)
            Return New MessageInfoData With {
                .MessageID = CStr(r("MessageID")),
                .MessageLevel = CInt(r("MessageLevel")),
                .MessageTitle = If(IsDBNull(r("MessageTitle")), "", CStr(r("MessageTitle"))),
                .MessageContents = FillParameters(If(IsDBNull(r("MessageContents")), "", CStr(r("MessageContents"))), parameters)}
        End Function

        ''' <summary>(key, value) pairs as MessageParameter; a pair with an empty key is left out.</summary>
        Public Shared Function ToMessageParameters(ByVal pairs As String()) As MessageParameter()
            Dim list As New List(Of MessageParameter)
            If pairs IsNot Nothing Then
                For i As Integer = 0 To pairs.Length - 2 Step 2
                    If Not String.IsNullOrEmpty(pairs(i)) Then list.Add(New MessageParameter With {.Parameter = pairs(i), .ChangeString = pairs(i + 1)})
                Next
            End If
            Return list.ToArray()
        End Function

        ''' <summary>text with each {Parameter} replaced by its ChangeString (see the class summary for the rest).</summary>
        Public Shared Function FillParameters(ByVal text As String, ByVal parameters As MessageParameter()) As String
            If parameters IsNot Nothing Then
                For Each p As MessageParameter In parameters
                    If p IsNot Nothing AndAlso Not String.IsNullOrEmpty(p.Parameter) Then
                        text = text.Replace("{" & p.Parameter & "}", If(p.ChangeString, ""))
                    End If
                Next
            End If
            text = text.Replace("{vbCrLf}", vbCrLf)
            Return Regex.Replace(text, "\{\w+\}", "")
        End Function

    End Class

End Namespace
