Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Zai.Fw.Data
Imports Jalnorex.Ixvorio.Zai.Fw2.Data

Namespace Jalnorex.Ixvorio.Zai.Fw2.BusinessLogic

    ''' <summary>Consumption-tax checks of journal vouchers.</summary>
    Public Class ZaiFw2ShohizeiKbnLogic
        Inherits BusinessLogicBase

        ''' <summary>No error.</summary>
        Public Const ErrNone As Integer = 0
        ''' <summary>A side's tax class is not one of the client's tax classes.</summary>
        Public Const ErrKazeiKbn As Integer = 1
        ''' <summary>A side's tax class is one the client does not use in journals.</summary>
        Public Const ErrKazeiKbnSettei As Integer = 2
        ''' <summary>A side's tax rate class is not a known rate.</summary>
        Public Const ErrZeiritsu As Integer = 3

        ''' <summary>
        ''' Checks the debit and credit side of each voucher in input.CShiwakeDs that has a tax class
        ''' against the client's tax classes, their journal use and the tax rates; returns the first
        ''' error found (ErrNone when there is none or when the check level is "0").
        ''' </summary>
        Public Function IsShiwakeKazeiKbnError(ByVal userContext As UserContextData, ByVal input As ZaiFw2ShiwakeKazeiKbnErrCheckInputData) As Integer
            If NStr(input.ShiwakeKazeiCheckLevelKbn) = "0" Then Return ErrNone
            For Each row As ZaiShiwakeDenpyoData.M_ZaiShiwakeDenpyoRow In input.CShiwakeDs.M_ZaiShiwakeDenpyo
                Dim result As Integer = CheckSide(input, row.NKariKazeiKbn, row.NKariZeiritsuKbn)
                If result = ErrNone Then result = CheckSide(input, row.NKashiKazeiKbn, row.NKashiZeiritsuKbn)
                If result <> ErrNone Then Return result
            Next
            Return ErrNone
        End Function

        Private Shared Function CheckSide(ByVal input As ZaiFw2ShiwakeKazeiKbnErrCheckInputData, ByVal kazeiKbn As Object, ByVal zeiritsuKbn As Object) As Integer
            If kazeiKbn Is Nothing OrElse IsDBNull(kazeiKbn) Then Return ErrNone
            Dim kbn As Integer = NInt(kazeiKbn)
            If input.KazeiKbnDs.Tables(0).Select("KazeiKbn = " & kbn).Length = 0 Then Return ErrKazeiKbn
            Dim settei As DataRow() = input.KazeiKbnSetteiDs.Tables(0).Select("KazeiKbn = " & kbn)
            If settei.Length > 0 AndAlso NInt(settei(0)("ShiyoKbn")) = 0 Then Return ErrKazeiKbnSettei
            If zeiritsuKbn IsNot Nothing AndAlso Not IsDBNull(zeiritsuKbn) AndAlso
               input.ZeiritsuDs.Tables(0).Select("ZeiritsuKbn = " & NInt(zeiritsuKbn)).Length = 0 Then Return ErrZeiritsu
            Return ErrNone
        End Function

    End Class

End Namespace
