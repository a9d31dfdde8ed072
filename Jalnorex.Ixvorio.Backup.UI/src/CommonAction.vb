' Formatting and conversion helpers for backup screens. Three methods split phone numbers and
' postal codes on hyphens and rebuild them into space-padded fields. A group of NullChange methods
' turns DBNull or Nothing from data rows into an empty string, zero or a fixed date.
' DateToStringForFileName takes any of those date results and gives an eight-digit stamp, or an
' empty string when no real date is present. The class keeps no state between calls apart from its
' public name arrays.
Option Strict Off
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Public Class CommonAction

    Public Const ZAI As String = "Zai"
    Public Const HTS As String = "Hts"
    Public Const KUS As String = "Kus"
    Public Const JGS As String = "Jgs"
    Public Const GSK As String = "Gsk"
    Public Const HCS As String = "Hcs"
    Public Const NEN As String = "Nen"
    Public Const KKT As String = "Kkt"
    Public Const KOJ As String = "Koj"
    Public Const SHZ As String = "Shz"
    Public Const HTT As String = "Htt"
    Public Const NKY As String = "Nky"
    Public Const SZK As String = "Szk"

    ''' <summary>
    ''' SearchName holds two legal-entity words in full-width kanji, SearchNameKana holds four
    ''' half-width katakana spellings of them, and ReplaceName holds two single-character enclosed
    ''' forms; these are public instance arrays, so any caller can change their contents.
    ''' </summary>
    Public SearchName() As String = {"株式会社", "有限会社"}
    Public SearchNameKana() As String = {"ｶﾌﾞｼｷｶﾞｲｼｬ", "ﾕｳｹﾞﾝｶﾞｲｼｬ", "ｶﾌﾞｼｷｶｲｼｬ", "ﾕｳｹﾞﾝｶｲｼｬ"}
    Public ReplaceName() As String = {"㈱", "㈲"}
    Dim dtUtil As New Framework.Library.DateUtil
    ''' <summary>
    ''' Needs exactly three hyphen-separated parts, otherwise the hyphens are just removed; e.g.
    ''' "3-1234-5678" gives " 3-1234-5678" and "03--12" gives "03- -12  ".
    ''' </summary>
    Public Function FormatTelWithHyphen(ByVal Tel As String) As String
        ' ハイフンで設定する
        Dim TelSplit() As String
        Dim Hyphen As String = "-"
        ' ハイフンでfield分割
        TelSplit = Tel.Split(Hyphen.ToCharArray())
        If TelSplit.Length <> 3 Then
            Return Tel.Replace("-", "")
        Else
            ' Under Option Strict Off, + turns the one-character array back into "-"; PadLeft and
            ' PadRight only add spaces, so longer parts pass through untruncated.
            Return TelSplit(0).PadLeft(2) + Hyphen.ToCharArray() + _
                   If(Len(TelSplit(1)) = 0, " ", TelSplit(1)) + Hyphen.ToCharArray() + TelSplit(2).PadRight(4)
        End If
    End Function

    ''' <summary>
    ''' Builds a hyphen-free fixed-column number; e.g. "03-1234-5678": "03" becomes "   03", "1234"
    ''' is kept, "5678" is kept, giving "   0312345678". Input without exactly three parts only
    ''' loses its hyphens.
    ''' </summary>
    Public Function FormatTel(ByVal Tel As String) As String
        Dim TelSplit() As String
        Dim TelCut As String
        Dim Hyphen As String = "-"

        ''ハイフンでfield分割
        TelSplit = Tel.Split(Hyphen.ToCharArray())
        If TelSplit.Length <> 3 Then
            Return Tel.Replace("-", "")
        Else
            ' Area code is right-aligned in five columns; a part longer than five characters
            ' matches no branch and adds nothing.
            If TelSplit(0).Length = 5 Then
                TelCut = TelCut & TelSplit(0)
            ElseIf TelSplit(0).Length = 4 Then
                TelCut = TelCut & " "
                TelCut = TelCut & TelSplit(0)
            ElseIf TelSplit(0).Length = 3 Then
                TelCut = TelCut & "  "
                TelCut = TelCut & TelSplit(0)
            ElseIf TelSplit(0).Length = 2 Then
                TelCut = TelCut & "   "
                TelCut = TelCut & TelSplit(0)
            ElseIf TelSplit(0).Length = 1 Then
                TelCut = TelCut & "    "
                TelCut = TelCut & TelSplit(0)
            ElseIf TelSplit(0).Length = 0 Then
                TelCut = TelCut & "     "
            End If
            ' A middle part of one to four characters is copied unpadded, but an empty one becomes
            ' five spaces, so the total width depends on the input.
            If TelSplit(1).Length = 4 Then
                TelCut = TelCut & TelSplit(1)
            ElseIf TelSplit(1).Length = 3 Then
                TelCut = TelCut & TelSplit(1)
            ElseIf TelSplit(1).Length = 2 Then
                TelCut = TelCut & TelSplit(1)
            ElseIf TelSplit(1).Length = 1 Then
                TelCut = TelCut & TelSplit(1)
            ElseIf TelSplit(1).Length = 0 Then
                TelCut = TelCut & "     "
            End If
            ' 2012/12/18 DMS№739 電話番号区分の出力ファイル指定仕様 Start
            If TelSplit(2).Length = 4 Then
                TelCut = TelCut & TelSplit(2)
            ElseIf TelSplit(2).Length = 3 Then
                TelCut = TelCut & TelSplit(2)
                TelCut = TelCut & " "
            ElseIf TelSplit(2).Length = 2 Then
                TelCut = TelCut & TelSplit(2)
                TelCut = TelCut & "  "
            ElseIf TelSplit(2).Length = 1 Then
                TelCut = TelCut & TelSplit(2)
                TelCut = TelCut & "   "
            ElseIf TelSplit(2).Length = 0 Then
                TelCut = TelCut & "     "
            End If
            ' 2012/12/18 DMS№739 電話番号区分の出力ファイル指定仕様 End
            Return TelCut
        End If
    End Function


    ''' <summary>
    ''' Needs exactly two parts, otherwise hyphens are removed; both parts are right-aligned, the
    ''' first in three columns and the second in four, e.g. "12-45" gives " 12  45".
    ''' </summary>
    Public Function FormatYubinNo(ByVal YubinNo As String) As String
        ' ハイフンで設定する
        Dim YubinNoSplit() As String
        Dim YubinNoCut As String
        Dim Hyphen As String = "-"
        ' ハイフンでfield分割
        YubinNoSplit = YubinNo.Split(Hyphen.ToCharArray())

        If YubinNoSplit.Length <> 2 Then
            Return YubinNo.Replace("-", "")
        Else
            If YubinNoSplit(0).Length = 3 Then
                YubinNoCut = YubinNoCut & YubinNoSplit(0)
            ElseIf YubinNoSplit(0).Length = 2 Then
                YubinNoCut = YubinNoCut & " "
                YubinNoCut = YubinNoCut & YubinNoSplit(0)
            ElseIf YubinNoSplit(0).Length = 1 Then
                YubinNoCut = YubinNoCut & "  "
                YubinNoCut = YubinNoCut & YubinNoSplit(0)
            ElseIf YubinNoSplit(0).Length = 0 Then
                YubinNoCut = YubinNoCut & "   "
            End If
            If YubinNoSplit(1).Length = 4 Then
                YubinNoCut = YubinNoCut & YubinNoSplit(1)
            ElseIf YubinNoSplit(1).Length = 3 Then
                YubinNoCut = YubinNoCut & " "
                YubinNoCut = YubinNoCut & YubinNoSplit(1)
            ElseIf YubinNoSplit(1).Length = 2 Then
                YubinNoCut = YubinNoCut & "  "
                YubinNoCut = YubinNoCut & YubinNoSplit(1)
            ElseIf YubinNoSplit(1).Length = 1 Then
                YubinNoCut = YubinNoCut & "   "
                YubinNoCut = YubinNoCut & YubinNoSplit(1)
            ElseIf YubinNoSplit(1).Length = 0 Then
                YubinNoCut = YubinNoCut & "    "
            End If

            Return YubinNoCut
        End If
    End Function

    ''' <summary>
    ''' Both Nothing and DBNull give "", so string helpers such as Left, Right and Mid can be used
    ''' on the result.
    ''' </summary>
    Public Function NullChangestr(ByVal ItemData As Object) As String
        ' intの場合はCint、stringはctypeではなくstring型で left right midのため
        If ItemData Is Nothing Or ItemData Is DBNull.Value Then
            Return ""
        Else
            Return CStr(ItemData)
        End If
    End Function
    ''' <summary>
    ''' Only DBNull is tested; Nothing goes to CInt, which gives 0, and a non-numeric string throws
    ''' InvalidCastException.
    ''' </summary>
    Public Function NullChangeint(ByVal ItemData As Object) As Integer
        ' null値は０に返す
        If ItemData Is DBNull.Value Then
            Return 0
        Else
            Return CInt(ItemData)
        End If
    End Function
    ''' <summary>
    ''' Empty or Nothing gives False; each character must match "[0-9]", so "-1" or "1.5" gives
    ''' False.
    ''' </summary>
    Public Function IsDigit(ByVal Value As String) As Boolean
        ' 数字用Method
        Dim intCount As Integer
        If Len(Value) = 0 Then
            Return False
        End If
        For intCount = 1 To Len(Value)
            If Mid(Value, intCount, 1) Like "[0-9]" = False Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' DBNull gives DateTime.MinValue, which DateToStringForFileName treats as having no date.
    ''' </summary>
    Public Function NullChangedate(ByVal ItemData As Object) As Date
        ' datetimeの場合はMinValueにて返す
        If ItemData Is DBNull.Value Then
            Return DateTime.MinValue
        Else
            Return CDate(ItemData)
        End If
    End Function

    Public Function NullChangedec(ByVal ItemData As Object) As Decimal
        ' Decimalの場合０を返す
        If ItemData Is DBNull.Value Then
            Return 0
        Else
            Return CDec(ItemData)
        End If
    End Function
    ''' <summary>
    ''' A missing control gives "", otherwise its value is formatted year/month/day with slashes.
    ''' </summary>
    Public Function NullChangeDateToString(ByVal ItemData As GrapeCity.Win.Input.DateTimeEx) As String
        If ItemData Is Nothing = True Then
            Return ""
        Else
            Return CStr(ItemData.ToString("yyyy/MM/dd"))
        End If
    End Function
    Public Function NullChangedate2(ByVal ItemData As Object) As Date
        ' datetimeの場合は12のため返す
        If ItemData Is DBNull.Value Then
            ' A time-only string gives 12:00 on the earliest date part, not MinValue, so
            ' DateToStringForFileName would still format it.
            Return CDate("12:00")
        Else
            Return CDate(ItemData)
        End If
    End Function

    ''' <summary>
    ''' DBNull, Nothing and DateTime.MinValue all give ""; anything else is converted with CDate
    ''' into eight digits, year then month then day.
    ''' </summary>
    Public Function DateToStringForFileName(ByVal dt As Object) As String
        If dt Is DBNull.Value Then
            Return ""
        ElseIf dt = Nothing OrElse dt = DateTime.MinValue Then
            Return ""
        Else
            Return CDate(dt).ToString("yyyyMMdd")
        End If
    End Function

End Class
