' Stand-in for the transfer logic classes of the other programs of the suite (finance Zai.Fw2, Hts, Kus, Jgs,
' Gsk, Shz, Htt, Kkt, Koj, Szk, Nen, Hcs, Nky), not part of this program, written from their one caller: 010
' CmmTransferControllLogic.ExecTransfer, which creates each class by name and calls its one public ExecTransfer.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' A subsystem's own part of the rollover of one client. The subsystems' tables are not in this program, so
''' there is nothing of theirs to carry over: the common part (the caller's, in the same transaction) goes on.
''' </summary>
Public MustInherit Class TransferLogicStandIn

    ''' <summary>Code 0: the caller commits the new year.</summary>
    Public Function ExecTransfer(ByVal user As UserContextData, ByVal con As SqlConnection, ByVal trans As SqlTransaction,
                                 ByVal komonsaki As KomonsakiSelectData, ByVal newNaibuID As Integer, ByVal setting As DataSet) As TransferResultData
        Return New TransferResultData With {.Code = 0}
    End Function

End Class

Namespace Zai.Fw2.BusinessLogic
    Public Class ZaiTransferLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Hts.BusinessLogic
    Public Class HtsTransferHojinLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Kus.BusinessLogic
    Public Class KusTransferHojinLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Jgs.BusinessLogic
    Public Class JgsTransferHojinLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Gsk.BusinessLogic
    Public Class GskTransferHojinLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Shz.BusinessLogic
    Public Class ShzTransferHojinLogic : Inherits TransferLogicStandIn : End Class
    Public Class ShzTransferKojinLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Htt.BusinessLogic
    Public Class HttTransferHojinLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Kkt.BusinessLogic
    Public Class KktTransferKojinLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Koj.BusinessLogic
    Public Class KojTransferKojinLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Szk.BusinessLogic
    Public Class SzkTransferLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Nen.BusinessLogic
    Public Class NenTransferNenchoLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Hcs.BusinessLogic
    Public Class HcsTransferNenchoLogic : Inherits TransferLogicStandIn : End Class
End Namespace
Namespace Nky.BusinessLogic
    Public Class NkyTransferKyuyoLogic : Inherits TransferLogicStandIn : End Class
End Namespace
