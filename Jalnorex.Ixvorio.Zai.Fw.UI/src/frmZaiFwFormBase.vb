Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>
''' Base of the finance screens: the framework screen with the header band (uclBaseHeader) at the
''' top, the function keys (uclBaseFunction) and status bar (staBaseStatusBar) at the foot, a guide
''' text (uclBaseFixGuide) and a confirm button (btnBaseAffirmation) above them. The subclasses place
''' the guide and the button, set the keys' texts and handle their events.
''' </summary>
Public Class frmZaiFwFormBase
    Inherits FormBase

    Protected Friend WithEvents uclBaseHeader As JalnorexHeaderControl
    Protected Friend WithEvents uclBaseFunction As JalnorexFunctionControl
    Protected Friend WithEvents staBaseStatusBar As JalnorexStatusBar
    Protected Friend WithEvents uclBaseFixGuide As JalnorexFixGuide
    Protected Friend WithEvents btnBaseAffirmation As JalnorexButton

    Public Sub New()
        MyBase.New()
        Me.SuspendLayout()
        Me.uclBaseHeader = New JalnorexHeaderControl()
        Me.uclBaseHeader.Name = "uclBaseHeader"
        Me.uclBaseHeader.Dock = DockStyle.Top
        Me.uclBaseFunction = New JalnorexFunctionControl()
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.Dock = DockStyle.Bottom
        ' F12 closes a screen and Shift+F12 every screen, through the subclasses' handlers, which give the
        ' keys no caption of their own (a key without one is off).
        Me.uclBaseFunction.F12KeyText = "終了"
        Me.uclBaseFunction.SF12KeyText = "全終了"
        Me.staBaseStatusBar = New JalnorexStatusBar()
        Me.staBaseStatusBar.Name = "staBaseStatusBar"
        Me.staBaseStatusBar.Dock = DockStyle.Bottom
        Me.uclBaseFixGuide = New JalnorexFixGuide()
        Me.uclBaseFixGuide.Name = "uclBaseFixGuide"
        Me.uclBaseFixGuide.Size = New Size(1016, 75)
        Me.uclBaseFixGuide.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        Me.btnBaseAffirmation = New JalnorexButton()
        Me.btnBaseAffirmation.Name = "btnBaseAffirmation"
        Me.btnBaseAffirmation.Text = "確定"
        Me.btnBaseAffirmation.Size = New Size(88, 30)
        Me.btnBaseAffirmation.Anchor = AnchorStyles.Right Or AnchorStyles.Bottom
        Me.Controls.Add(Me.btnBaseAffirmation)
        Me.Controls.Add(Me.uclBaseFixGuide)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.staBaseStatusBar)
        Me.Controls.Add(Me.uclBaseHeader)
        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Me.uclBaseHeader.UserContext = Me.UserContext
        Me.uclBaseHeader.RedrawByContextData()
        MyBase.OnLoad(e)
    End Sub

End Class
