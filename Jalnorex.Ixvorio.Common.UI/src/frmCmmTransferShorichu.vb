Partial Public Class frmCmmTransferShorichu
    Inherits System.Windows.Forms.Form

End Class
