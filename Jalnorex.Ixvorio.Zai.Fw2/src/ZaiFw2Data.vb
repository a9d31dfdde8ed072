Imports Jalnorex.Ixvorio.Zai.Fw.Data

Namespace Jalnorex.Ixvorio.Zai.Fw2.Data

    ''' <summary>What the journal tax-class check (ZaiFw2ShohizeiKbnLogic.IsShiwakeKazeiKbnError) is given.</summary>
    Public Class ZaiFw2ShiwakeKazeiKbnErrCheckInputData
        ''' <summary>The vouchers to check.</summary>
        Public Property CShiwakeDs As ZaiShiwakeDenpyoData
        ''' <summary>The client's tax classes.</summary>
        Public Property KazeiKbnDs As ZaiKazeiKbnData
        ''' <summary>Which of them the client uses in journals.</summary>
        Public Property KazeiKbnSetteiDs As ZaiKazeiKbnSetteiData
        ''' <summary>The tax rates.</summary>
        Public Property ZeiritsuDs As ZaiZeiritsuData
        ''' <summary>The client's business category, tax status and consumption-tax method (M_CmmKomonsakiInfo).</summary>
        Public Property JigyobunruiType As Object
        Public Property KazeiType As Object
        Public Property ShohizeiShoriHoho As Object
        ''' <summary>1: a re-check of stored vouchers.</summary>
        Public Property ShoriKbn As Integer
        ''' <summary>The client's check level of journal tax classes (M_ZaiBasicInfo); "0" turns the check off.</summary>
        Public Property ShiwakeKazeiCheckLevelKbn As String
    End Class

End Namespace
