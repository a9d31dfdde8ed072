' A CmmTransferShijiBase subclass that adds no members of its own.
Option Explicit On 
Option Strict On

<Framework.Library.Attribute.ClassVersionAttribute("2.15.1")> _
Public Class TransferShijiBusinessKbn
    Inherits CmmTransferShijiBase

#Region "フォームイベントハンドラ"

#End Region

End Class
