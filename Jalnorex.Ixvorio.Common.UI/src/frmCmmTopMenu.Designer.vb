Partial Class frmCmmTopMenu
	Inherits Framework.UI.MenuBase

	Friend WithEvents picSpeedChkTool As Framework.UI.JalnorexPictureBox
    Friend WithEvents picEpapCloudPremium As Framework.UI.JalnorexPictureBox
	Friend WithEvents btnSozokuZoyo As Framework.UI.JalnorexMenuButton
	Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents picKaikeiHirobaLoungePage As Framework.UI.JalnorexPictureBox
End Class
