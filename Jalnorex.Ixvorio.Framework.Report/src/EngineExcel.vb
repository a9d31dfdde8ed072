Imports System.IO
Imports ExcelCreator

Namespace Report.Engine

    ''' <summary>
    ''' The report engine that writes an .xls workbook through ExcelCreator's XlsCreator. A form is
    ''' the template "&lt;form name&gt;.xls" in the subsystem's form folder (a new workbook when it is missing);
    ''' a field is its cell marked "**&lt;field name&gt;". Each FormOpen starts a page (a sheet); Save
    ''' writes the workbook.
    ''' </summary>
    Public Class EngineExcel
        Inherits EngineBase

        Private ReadOnly xls As New XlsCreator()
        Private ReadOnly hiddenFields As New List(Of String)
        Private ReadOnly filledFields As New List(Of String)

        ''' <summary>
        ''' Folder of the form templates; when unset, the subsystem's form folder
        ''' ([ePAPFolder]\Application2\[SubSystemID]\, PathInfo.GetCrfFilePath).
        ''' </summary>
        Public Property TemplateFolder As String

        ''' <summary>The workbook, for edit classes that write cells directly.</summary>
        Public ReadOnly Property xlsCreator As XlsCreator
            Get
                Return xls
            End Get
        End Property

        Public Overrides Sub FormOpen(ByVal formName As String, ByVal newPage As Boolean)
            If xls.IsOpen Then
                xls.NewPage()
            Else
                Dim folder As String = TemplateFolder
                If String.IsNullOrEmpty(folder) Then
                    folder = Library.PathInfo.GetCrfFilePath(False, SubSystemID, SubSystemVersion, True)
                End If
                xls.Open(Path.Combine(folder, formName & ".xls"), formName)
            End If
            hiddenFields.Clear()
            filledFields.Clear()
        End Sub

        ''' <summary>Ends the page: the fields made invisible lose their text.</summary>
        Public Overrides Sub FormClose()
            For Each fieldName As String In hiddenFields
                If filledFields.Contains(fieldName) Then
                    xls.Cell("**" & fieldName).Value = String.Empty
                End If
            Next
            hiddenFields.Clear()
            filledFields.Clear()
        End Sub

        ''' <summary>A sheet has no layers: all of it prints.</summary>
        Public Overrides Sub LayerSet(ByVal layers As String)
        End Sub

        Public Overrides Sub Text(ByVal fieldName As String, ByVal value As Object)
            xls.Cell("**" & fieldName).Value = value
            If Not filledFields.Contains(fieldName) Then
                filledFields.Add(fieldName)
            End If
        End Sub

        Public Overrides Sub Visible(ByVal fieldName As String, ByVal value As Boolean)
            If value Then
                hiddenFields.Remove(fieldName)
            ElseIf Not hiddenFields.Contains(fieldName) Then
                hiddenFields.Add(fieldName)
            End If
        End Sub

        ''' <summary>Writes the report to an .xls file and closes the workbook.</summary>
        Public Sub Save(ByVal filePath As String)
            xls.Save(filePath)
        End Sub

    End Class

End Namespace
