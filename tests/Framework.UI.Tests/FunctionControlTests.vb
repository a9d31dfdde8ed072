Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

Public Class FunctionControlTests

    <Fact>
    Public Sub KeyPressedOnTheFormReachesTheHandlerOfItsKey()
        ' F5 is disabled, so it is not taken and its handler never runs. Shift with F12 raises
        ' SF12, not F12. Enter is not a function key.
        Using fkeys As New JalnorexFunctionControl()
            Dim pressed As New List(Of String)
            AddHandler fkeys.F5KeyDown, Sub() pressed.Add("F5")
            AddHandler fkeys.F12KeyDown, Sub() pressed.Add("F12")
            AddHandler fkeys.SF12KeyDown, Sub() pressed.Add("SF12")
            fkeys.F5Enabled = False
            fkeys.F5KeyText = "新規"
            fkeys.F12KeyText = "終了"
            fkeys.SF12KeyText = "全終了"

            Assert.True(fkeys.ProcessFunctionKey(Keys.F12))
            Assert.True(fkeys.ProcessFunctionKey(Keys.F12 Or Keys.Shift))
            Assert.False(fkeys.ProcessFunctionKey(Keys.F5))
            Assert.False(fkeys.ProcessFunctionKey(Keys.Enter))

            Assert.Equal(New String() {"F12", "SF12"}, pressed.ToArray())
        End Using
    End Sub

End Class
