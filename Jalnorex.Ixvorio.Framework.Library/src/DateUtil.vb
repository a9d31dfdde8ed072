Namespace Library

    ''' <summary>A date in the Japanese era calendar (era, era year, month, day).</summary>
    Public Class JapaneseEra
        ''' <summary>Era name (令和).</summary>
        Public Property Era As String
        ''' <summary>Era number: 1 Meiji, 2 Taisho, 3 Showa, 4 Heisei, 5 Reiwa.</summary>
        Public Property EraNumber As Integer
        ''' <summary>Era letter (R).</summary>
        Public Property Symbol As Char
        Public Property Year As Integer
        Public Property Month As Integer
        Public Property Day As Integer
    End Class

    ''' <summary>Conversions between the Western and the Japanese era calendar.</summary>
    Public Class DateUtil

        ''' <summary>One era: number, name, letter and first day.</summary>
        Public Class JapaneseEraInfo
            Public ReadOnly Property EraNumber As Integer
            Public ReadOnly Property Name As String
            Public ReadOnly Property Symbol As Char
            Public ReadOnly Property StartDate As DateTime

            Public Sub New(ByVal eraNumber As Integer, ByVal name As String, ByVal symbol As Char, ByVal startDate As DateTime)
                Me.EraNumber = eraNumber
                Me.Name = name
                Me.Symbol = symbol
                Me.StartDate = startDate
            End Sub
        End Class

        ''' <summary>
        ''' A Western year seen in era terms: the era of its last day, and the era that was in
        ''' force at its start when an era began during the year.
        ''' </summary>
        Public Class CheckMultiEraInfo
            Public Property ThisYear As Integer
            ''' <summary>The era of 31 December.</summary>
            Public Property LastEra As JapaneseEra
            ''' <summary>The era of 1 January when it differs from LastEra, else Nothing.</summary>
            Public Property FirstEra As JapaneseEra

            ''' <summary>"R02"; a year with two eras "H31/R01".</summary>
            Public ReadOnly Property ToShortEraYear As String
                Get
                    Dim last As String = LastEra.Symbol & LastEra.Year.ToString("00")
                    If FirstEra Is Nothing Then Return last
                    Return FirstEra.Symbol & FirstEra.Year.ToString("00") & "/" & last
                End Get
            End Property
        End Class

        ''' <summary>The eras, oldest first, with their first days.</summary>
        Private Shared ReadOnly Eras As JapaneseEraInfo() = {
            New JapaneseEraInfo(1, "明治", "M"c, New DateTime(1868, 1, 25)),
            New JapaneseEraInfo(2, "大正", "T"c, New DateTime(1912, 7, 30)),
            New JapaneseEraInfo(3, "昭和", "S"c, New DateTime(1926, 12, 25)),
            New JapaneseEraInfo(4, "平成", "H"c, New DateTime(1989, 1, 8)),
            New JapaneseEraInfo(5, "令和", "R"c, New DateTime(2019, 5, 1))}

        Public ReadOnly Property JapaneseEraInfoCollectionCount As Integer
            Get
                Return Eras.Length
            End Get
        End Property

        Public Function JapaneseEraInfoCollectionInfo(ByVal index As Integer) As JapaneseEraInfo
            Return Eras(index)
        End Function

        ''' <summary>The era date of a day. Days before Meiji throw.</summary>
        Public Function ToJapaneseEra(ByVal value As DateTime) As JapaneseEra
            For i As Integer = Eras.Length - 1 To 0 Step -1
                If value.Date >= Eras(i).StartDate Then
                    Return New JapaneseEra With {
                        .Era = Eras(i).Name, .EraNumber = Eras(i).EraNumber, .Symbol = Eras(i).Symbol,
                        .Year = value.Year - Eras(i).StartDate.Year + 1, .Month = value.Month, .Day = value.Day}
                End If
            Next
            Throw New Pap05ArgumentException("明治より前の日付は和暦にできません。" & value.ToString("yyyy/MM/dd"))
        End Function

        ''' <summary>The Western date of era number / era year / month / day.</summary>
        Public Function ToChristianEra(ByVal eraNumber As Integer, ByVal year As Integer, ByVal month As Integer, ByVal day As Integer) As DateTime
            Dim info As JapaneseEraInfo = Eras.FirstOrDefault(Function(e) e.EraNumber = eraNumber)
            If info Is Nothing Then Throw New Pap05ArgumentException("元号番号が正しくありません。" & eraNumber)
            Return New DateTime(info.StartDate.Year + year - 1, month, day)
        End Function

        Public Function CheckMultiEra(ByVal year As Integer) As CheckMultiEraInfo
            Dim first As JapaneseEra = ToJapaneseEra(New DateTime(year, 1, 1))
            Dim last As JapaneseEra = ToJapaneseEra(New DateTime(year, 12, 31))
            Return New CheckMultiEraInfo With {
                .ThisYear = year, .LastEra = last, .FirstEra = If(first.EraNumber = last.EraNumber, Nothing, first)}
        End Function

    End Class

End Namespace
