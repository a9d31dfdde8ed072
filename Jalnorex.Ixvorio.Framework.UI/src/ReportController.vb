Imports System.IO
Imports System.Reflection
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

Namespace Report.Engine

    ''' <summary>The reports to output: one OutputInfoItem per edit class and its data.</summary>
    Public Class OutputInfoCollection
        Inherits List(Of OutputInfoItem)

        ''' <summary>Adds the report of the edit class className (copies, kind, parameter, data).</summary>
        Public Overloads Sub Add(ByVal ctx As UserContextData, ByVal className As String, ByVal copies As Integer,
                                 ByVal syurui As ReportSyurui, ByVal parameter As Object, ByVal customize As Object)
            MyBase.Add(New OutputInfoItem(ctx, className, copies, syurui, parameter, customize))
        End Sub

    End Class

    ''' <summary>
    ''' Outputs reports: each item's edit class (an EditBase subclass named by the item, found in
    ''' the *.Report.dll assemblies of the program folder) fills an Excel workbook (EngineExcel);
    ''' the workbook is saved in the temporary folder and, for a preview, opened.
    ''' </summary>
    Public Class ReportController

        Private ReadOnly m_Owner As Form

        Public Sub New(ByVal owner As Form)
            m_Owner = owner
        End Sub

        ''' <summary>The workbook file of the last output.</summary>
        Public Property OutputFile As String

        Public Function ReportStart(ByVal ctx As UserContextData, ByVal output As OutputSyurui, ByVal print As PrintSyurui, ByVal isDialog As Boolean,
                                    ByVal infos As OutputInfoCollection, ByVal isDirect As Boolean, ByVal isSilent As Boolean) As Boolean
            If infos Is Nothing OrElse infos.Count = 0 Then Return False
            Dim engine As New EngineExcel() With {.SubSystemID = If(String.IsNullOrEmpty(ctx.SubSystemID), "Cmm", ctx.SubSystemID), .SubSystemVersion = ctx.SubSystemVersion}
            For Each info As OutputInfoItem In infos
                Dim edit As EditBase = CreateEdit(info.ClassName)
                For i As Integer = 1 To Math.Max(1, info.Copies)
                    edit.OutputEdit(engine, info)
                Next
            Next
            OutputFile = Path.Combine(Path.GetTempPath(), infos(0).ClassName & "_" & Date.Now.ToString("yyyyMMddHHmmss") & ".xls")
            engine.Save(OutputFile)
            If print = PrintSyurui.Preview OrElse output = OutputSyurui.Preview Then
                Try
                    Process.Start(OutputFile)
                Catch ex As ComponentModel.Win32Exception
                    UI.UIUtil.ShowInfomationMessage("帳票を出力しました。" & vbCrLf & OutputFile)
                End Try
            End If
            Return True
        End Function

        Private Shared Function CreateEdit(ByVal className As String) As EditBase
            Dim folder As String = PathInfo.GetProgramFolder()
            Dim assemblies As IEnumerable(Of Assembly) = AppDomain.CurrentDomain.GetAssemblies().Where(Function(a) Not a.IsDynamic)
            For Each file As String In Directory.GetFiles(folder, "*.Report.dll")
                assemblies = assemblies.Concat({Assembly.LoadFrom(file)})
            Next
            For Each asm As Assembly In assemblies
                Dim t As Type = Nothing
                Try
                    t = asm.GetTypes().FirstOrDefault(Function(x) x.Name = className AndAlso GetType(EditBase).IsAssignableFrom(x))
                Catch ex As ReflectionTypeLoadException
                    Continue For
                End Try
                If t IsNot Nothing Then Return DirectCast(Activator.CreateInstance(t), EditBase)
            Next
            Throw New Pap05InvalidOperationException("帳票 " & className & " が見つかりません。")
        End Function

    End Class

End Namespace
