Namespace Report.Engine

    ''' <summary>
    ''' A report being written: the edit classes (EditBase) open a form (template), fill its
    ''' named fields page by page and close it.
    ''' </summary>
    Public MustInherit Class EngineBase

        ''' <summary>The subsystem whose forms are used; the Common subsystem unless set.</summary>
        Public Property SubSystemID As String = "Cmm"

        Public Property SubSystemVersion As Integer

        ''' <summary>Opens the form (template) of this name for the next page (the callers pass
        ''' newPage True: each FormOpen starts a page).</summary>
        Public MustOverride Sub FormOpen(ByVal formName As String, ByVal newPage As Boolean)

        ''' <summary>Ends the page opened by FormOpen.</summary>
        Public MustOverride Sub FormClose()

        ''' <summary>Chooses the layers of the form that print, e.g. "A,B".</summary>
        Public MustOverride Sub LayerSet(ByVal layers As String)

        Public MustOverride Sub Text(ByVal fieldName As String, ByVal value As Object)

        Public MustOverride Sub Visible(ByVal fieldName As String, ByVal value As Boolean)

    End Class

End Namespace
