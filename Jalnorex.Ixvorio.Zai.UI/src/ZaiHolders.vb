Imports Jalnorex.Ixvorio.Framework.UI

Namespace Ms.UI

    ''' <summary>What the account master screen (frmZaiMsKanjoKamokuInput) is opened with: nothing beyond the holder itself.</summary>
    Public Class ZaiMsKanjoInputHolder
        Inherits DataHolder
    End Class

    ''' <summary>What the sub-account master screen (frmZaiMsHojoKamokuInput) is opened with: the account to show.</summary>
    Public Class ZaiMsHojoInputHolder
        Inherits DataHolder

        Public Property KamokuNaibuID As Integer
    End Class

End Namespace

Namespace Sp.UI

    ''' <summary>What the journal import screen (frmZaiSpShiwakeDataImport) is opened with: a converted journal file to import.</summary>
    Public Class ZaiSpShiwakeDataImportHolder
        Inherits DataHolder

        Public Property IsShiwakeDataConvertMode As Boolean
        Public Property ShiwakeDataConvertFilePath As String
    End Class

End Namespace
