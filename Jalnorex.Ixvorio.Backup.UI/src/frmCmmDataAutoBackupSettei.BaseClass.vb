Option Explicit On

Imports Jalnorex.Ixvorio.Backup.Data.ArrayList
Imports Jalnorex.Ixvorio.Backup.Data.DataTable
Imports Jalnorex.Ixvorio.Backup.Data.Entity
Imports Jalnorex.Ixvorio.Framework.Data.DBAccess
Imports Jalnorex.Ixvorio.Framework.ExceptionProc
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.Common
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.Spread

Partial Public Class frmCmmDataAutoBackupSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "コントロール宣言"

#End Region

End Class
