Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>The office's completion-display setting (M_CmmJimushoInfo.KanryoHyojiKbn).</summary>
Public Class KanryoHyojiData

    Public Property KanryoKbn As Boolean

End Class

''' <summary>Result of saving the completion-display setting.</summary>
Public Class KanryoHyojiResultData
    Inherits ResultData
End Class
