''' <summary>
''' Declares frmCmmTransferProgres; this part of the class adds no members.
''' </summary>
Public Class frmCmmTransferProgres

End Class
