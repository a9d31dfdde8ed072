Namespace Report.Engine

    ''' <summary>Kind of report, as the screens pass it to OutputInfoCollection.Add.</summary>
    Public Enum ReportSyurui
        Cmm
        List
    End Enum

    ''' <summary>Output of ReportController.ReportStart: a list, or a preview of it.</summary>
    Public Enum OutputSyurui
        Ichiran
        Preview
    End Enum

    ''' <summary>Print mode of ReportController.ReportStart.</summary>
    Public Enum PrintSyurui
        Normal
        Preview
    End Enum

    ''' <summary>
    ''' One report to write: the edit class by name (in the subsystem's Report assembly), the
    ''' number of copies, the kind, and the data (Customize) the edit class fills the form with.
    ''' </summary>
    Public Class OutputInfoItem

        Public Sub New(ByVal userContext As Object, ByVal className As String, ByVal copies As Integer, _
                       ByVal syurui As ReportSyurui, ByVal parameter As Object, ByVal customize As Object)
            Me.UserContext = userContext
            Me.ClassName = className
            Me.Copies = copies
            Me.Syurui = syurui
            Me.Parameter = parameter
            Me.Customize = customize
        End Sub

        Public ReadOnly Property UserContext As Object

        Public ReadOnly Property ClassName As String

        Public ReadOnly Property Copies As Integer

        Public ReadOnly Property Syurui As ReportSyurui

        Public ReadOnly Property Parameter As Object

        Public ReadOnly Property Customize As Object

    End Class

End Namespace
