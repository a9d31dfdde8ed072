Namespace UI

    ''' <summary>
    ''' Base of the menu screens: a screen with the header band (uclBaseHeader) at the top and
    ''' the function keys (uclBaseFunction) and status bar (staMenu) at the foot, which the
    ''' menus set up in their designer code and handle with Handles clauses.
    ''' </summary>
    Public Class MenuBase
        Inherits FormBase

        Protected Friend WithEvents uclBaseHeader As JalnorexHeaderControl
        Protected Friend WithEvents uclBaseFunction As JalnorexFunctionControl
        Protected Friend WithEvents staMenu As JalnorexStatusBar

        ''' <summary>Shift+F12 on the menu (the menus close every screen with it).</summary>
        Public Event SF12KeyDown()

        Public Sub New()
            MyBase.New()
            Me.SuspendLayout()
            ' The menus' design size: a menu that undocks the bars keeps them where they lie at it.
            Me.ClientSize = New Size(1016, 696)
            Me.uclBaseHeader = New JalnorexHeaderControl()
            Me.uclBaseHeader.Name = "uclBaseHeader"
            Me.uclBaseHeader.Dock = DockStyle.Top
            Me.uclBaseFunction = New JalnorexFunctionControl()
            Me.uclBaseFunction.Name = "uclBaseFunction"
            Me.uclBaseFunction.Dock = DockStyle.Bottom
            ' F12 closes a menu and Shift+F12 every screen, through the menus' handlers; most menus give
            ' the keys no caption of their own, and a key without one is off.
            Me.uclBaseFunction.F12KeyText = "閉じる"
            Me.uclBaseFunction.SF12KeyText = "全終了"
            Me.staMenu = New JalnorexStatusBar()
            Me.staMenu.Name = "staMenu"
            Me.staMenu.Dock = DockStyle.Bottom
            Me.Controls.Add(Me.uclBaseFunction)
            Me.Controls.Add(Me.staMenu)
            Me.Controls.Add(Me.uclBaseHeader)
            Me.ResumeLayout(True)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Me.uclBaseHeader.UserContext = Me.UserContext
            Me.uclBaseHeader.RedrawByContextData()
            MyBase.OnLoad(e)
        End Sub

        Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
            RaiseEvent SF12KeyDown()
        End Sub

    End Class

End Namespace
