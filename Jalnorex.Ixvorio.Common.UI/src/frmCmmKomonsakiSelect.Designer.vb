Partial Class frmCmmKomonsakiSelect
    Inherits Framework.UI.FormBase
#Region "Windows フォーム デザイナで生成されたコード "

    Friend WithEvents optAkasatana08 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana07 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana06 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana05 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana04 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana03 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana02 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana01 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana00 As Framework.UI.JalnorexRadioButton
    Friend WithEvents JalnorexFunctionControl1 As Framework.UI.JalnorexFunctionControl
    Friend WithEvents optMy As Framework.UI.JalnorexRadioButton
    Friend WithEvents optTanto As Framework.UI.JalnorexRadioButton
    Friend WithEvents btnHyojiKirikae As Framework.UI.JalnorexButton
    Friend WithEvents txtKomonsakiSelect As Framework.UI.JalnorexNumericEditor
    Friend WithEvents lblTanto As Framework.UI.JalnorexLabel
    Friend WithEvents lblKessan As Framework.UI.JalnorexLabel
    Friend WithEvents grpKessan As Framework.UI.JalnorexGroupBox
    Friend WithEvents grpTanto As Framework.UI.JalnorexGroupBox
    Friend WithEvents grpAkasatana As Framework.UI.JalnorexGroupBox
    Friend WithEvents grpSiborikomi As Framework.UI.JalnorexGroupBox
    Friend WithEvents btnAllSelected As Framework.UI.JalnorexButton
    Friend WithEvents pnlTitleImage As Framework.UI.JalnorexPanel
    Friend WithEvents lblTitleLabel As Framework.UI.JalnorexLabel
    Friend WithEvents Sheet1 As Framework.UI.JalnorexSheet
    Friend WithEvents lblShoriJyokyo As Framework.UI.JalnorexLabel
    Friend WithEvents btnDssRirekiKakunin As Framework.UI.JalnorexButton
#End Region
End Class
