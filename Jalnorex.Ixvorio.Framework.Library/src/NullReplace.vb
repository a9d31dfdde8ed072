Imports System.Runtime.CompilerServices

Namespace Library

    ''' <summary>
    ''' Null-safe conversions of database and control values. A Module, so that VB code calls
    ''' NStr/NInt/... unqualified (the C# extension forms: NullReplaceExtensions).
    ''' </summary>
    Public Module NullReplace

        Private Function IsNullValue(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull
        End Function

        ''' <summary>Nothing/DBNull give "", anything else its text.</summary>
        Public Function NStr(ByVal value As Object) As String
            If IsNullValue(value) Then Return ""
            Return value.ToString()
        End Function

        ''' <summary>Nothing/DBNull and text that is not a number give 0; fractions are cut off.</summary>
        Public Function NInt(ByVal value As Object) As Integer
            If IsNullValue(value) Then Return 0
            If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
            Dim d As Decimal
            If Not Decimal.TryParse(value.ToString().Trim(), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return 0
            Return CInt(Decimal.Truncate(d))
        End Function

        ''' <summary>Nothing/DBNull and text that is not a number give 0.</summary>
        Public Function NDec(ByVal value As Object) As Decimal
            If IsNullValue(value) Then Return 0D
            Dim d As Decimal
            If Not Decimal.TryParse(value.ToString().Trim(), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return 0D
            Return d
        End Function

        ''' <summary>
        ''' Nothing/DBNull give False; numbers are True when not 0; text "True"/"False" as written,
        ''' numeric text like a number, any other text False.
        ''' </summary>
        Public Function NBool(ByVal value As Object) As Boolean
            If IsNullValue(value) Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            Dim s As String = value.ToString().Trim()
            Dim b As Boolean
            If Boolean.TryParse(s, b) Then Return b
            Dim d As Decimal
            If Decimal.TryParse(s, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return d <> 0D
            Return False
        End Function

    End Module

End Namespace

' The extension forms that C# code writes (row["X"].NInt(), name.NStr()). They sit in the
' Pckaikei namespace, which encloses the C# part that uses them (Pckaikei.UI) and no VB code: in VB an
' extension on Object in scope makes an unqualified NInt(x) inside a class bind as Me.NInt() and fail.
Namespace Global.Jalnorex.Ixvorio.Pckaikei

    Public Module NullReplaceExtensions

        <Extension()>
        Public Function NStr(ByVal value As Object) As String
            Return Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(value)
        End Function

        <Extension()>
        Public Function NInt(ByVal value As Object) As Integer
            Return Jalnorex.Ixvorio.Framework.Library.NullReplace.NInt(value)
        End Function

    End Module

End Namespace
