Partial Class frmCmmHojinMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

    Friend WithEvents btnKomonsakiBasicInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
End Class
