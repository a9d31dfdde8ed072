' These forms' designer files lack the DesignerGenerated mark and no file of theirs declares a
' Sub New, so nothing called InitializeComponent and their controls stayed Nothing. The mark on
' one part of each class makes the compiler's default Sub New call InitializeComponent.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCmmProgramListHistory
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCmmConfirmReception
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCmmBackupCapacityYuri
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCmmDataBaseBackupRestoreDelete
End Class
