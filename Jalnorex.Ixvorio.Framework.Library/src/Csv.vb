Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Library.CSV

    ''' <summary>What every CSV result carries: whether the file was read or written.</summary>
    Public MustInherit Class CsvResultData
        Public Property Result As Boolean
    End Class

End Namespace

' The parts name the CSV classes Global.Framework.Library.CSV (Backup.UI's frmCmmDataListProgress.StructuresAndTextRestore) and
' import Framework.Library.CSV (six files of Backup.UI and Common.UI), so they live in that namespace.
Namespace Global.Framework.Library.CSV

    ''' <summary>Layout of a CSV file: EndRow is the last row (0-based) to write or read; -1 all.</summary>
    Public Class CsvFormat
        Public Property EndRow As Integer = -1
    End Class

    Public Class CsvLoadResultData
        Inherits Jalnorex.Ixvorio.Framework.Library.CSV.CsvResultData
        ''' <summary>The rows read; columns are named from the header line, else Column1, Column2, ...</summary>
        Public Property CsvData As New DataTable()
        ''' <summary>Error details for the UI; Nothing (the UI's error collection is not visible here).</summary>
        Public Property Err As Object
    End Class

    Public Class CsvSaveResultData
        Inherits Jalnorex.Ixvorio.Framework.Library.CSV.CsvResultData
    End Class

    ''' <summary>
    ''' Reads and writes comma-separated files in Shift_JIS. Fields holding a comma, a quote or a
    ''' line break are quoted, quotes doubled. A failure gives Result False, not an exception.
    ''' </summary>
    Public Class CsvUtility

        Private Shared ReadOnly FileEncoding As Encoding = Encoding.GetEncoding(932)

        ''' <summary>Reads path; hasHeader takes the column names from the first line.</summary>
        Public Function LoadCsv(ByVal path As String, ByVal hasHeader As Boolean, ByVal format As CsvFormat) As CsvLoadResultData
            Return Load(path, hasHeader, format, False)
        End Function

        ''' <summary>As LoadCsv; skipEmptyLines leaves out lines with nothing on them.</summary>
        Public Function LoadCsvEx(ByVal path As String, ByVal hasHeader As Boolean, ByVal format As CsvFormat, ByVal skipEmptyLines As Boolean) As CsvLoadResultData
            Return Load(path, hasHeader, format, skipEmptyLines)
        End Function

        ''' <summary>Writes the rows of table (no header line) to path & ".csv".</summary>
        Public Function SaveCsv(ByVal path As String, ByVal format As CsvFormat, ByVal table As DataTable) As CsvSaveResultData
            Return Save(path & ".csv", format, table)
        End Function

        ''' <summary>Writes the rows of table (no header line) to path itself.</summary>
        Public Function SaveCsvEx(ByVal path As String, ByVal format As CsvFormat, ByVal table As DataTable) As CsvSaveResultData
            Return Save(path, format, table)
        End Function

        Private Function Load(ByVal path As String, ByVal hasHeader As Boolean, ByVal format As CsvFormat, ByVal skipEmptyLines As Boolean) As CsvLoadResultData
            Dim result As New CsvLoadResultData()
            Try
                Dim records As List(Of List(Of String)) = Parse(File.ReadAllText(path, FileEncoding))
                If skipEmptyLines Then records.RemoveAll(Function(r) r.Count = 1 AndAlso r(0) = "")
                Dim table As DataTable = result.CsvData
                Dim first As Integer = 0
                If hasHeader AndAlso records.Count > 0 Then
                    For Each name As String In records(0)
                        table.Columns.Add(name)
                    Next
                    first = 1
                End If
                Dim last As Integer = records.Count - 1
                If format IsNot Nothing AndAlso format.EndRow >= 0 Then last = Math.Min(last, format.EndRow)
                For i As Integer = first To last
                    Dim fields As List(Of String) = records(i)
                    While table.Columns.Count < fields.Count
                        table.Columns.Add("Column" & (table.Columns.Count + 1))
                    End While
                    table.Rows.Add(fields.Cast(Of Object)().ToArray())
                Next
                result.Result = True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
                Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteLine(Jalnorex.Ixvorio.Framework.Library.LogLevel.Error, ex.ToString())
                result.Result = False
            End Try
            Return result
        End Function

        ''' <summary>Splits CSV text into records of fields; a trailing line break ends the last record.</summary>
        Private Shared Function Parse(ByVal text As String) As List(Of List(Of String))
            Dim records As New List(Of List(Of String))
            Dim record As New List(Of String)
            Dim field As New StringBuilder()
            Dim quoted As Boolean = False
            Dim i As Integer = 0
            While i < text.Length
                Dim c As Char = text(i)
                If quoted Then
                    If c = """"c AndAlso i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                        field.Append(""""c) : i += 1
                    ElseIf c = """"c Then
                        quoted = False
                    Else
                        field.Append(c)
                    End If
                ElseIf c = """"c Then
                    quoted = True
                ElseIf c = ","c Then
                    record.Add(field.ToString()) : field.Clear()
                ElseIf c = vbCr OrElse c = vbLf Then
                    If c = vbCr AndAlso i + 1 < text.Length AndAlso text(i + 1) = vbLf Then i += 1
                    record.Add(field.ToString()) : field.Clear()
                    records.Add(record) : record = New List(Of String)
                Else
                    field.Append(c)
                End If
                i += 1
            End While
            If field.Length > 0 OrElse record.Count > 0 Then
                record.Add(field.ToString())
                records.Add(record)
            End If
            Return records
        End Function

        Private Function Save(ByVal path As String, ByVal format As CsvFormat, ByVal table As DataTable) As CsvSaveResultData
            Dim result As New CsvSaveResultData()
            Try
                Dim last As Integer = table.Rows.Count - 1
                If format IsNot Nothing AndAlso format.EndRow >= 0 Then last = Math.Min(last, format.EndRow)
                Using writer As New StreamWriter(path, False, FileEncoding)
                    For i As Integer = 0 To last
                        writer.Write(String.Join(",", table.Rows(i).ItemArray.Select(AddressOf ToField)))
                        writer.Write(vbCrLf)
                    Next
                End Using
                result.Result = True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
                Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteLine(Jalnorex.Ixvorio.Framework.Library.LogLevel.Error, ex.ToString())
                result.Result = False
            End Try
            Return result
        End Function

        Private Shared Function ToField(ByVal value As Object) As String
            Dim s As String
            If TypeOf value Is DateTime Then
                s = DirectCast(value, DateTime).ToString("yyyy/MM/dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
            Else
                s = Convert.ToString(If(TypeOf value Is DBNull, Nothing, value), CultureInfo.InvariantCulture)
            End If
            If s.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                s = """" & s.Replace("""", """""") & """"
            End If
            Return s
        End Function

    End Class

End Namespace
