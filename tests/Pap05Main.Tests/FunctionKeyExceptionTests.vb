Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>A function key pressed on a screen, as F10 開始 on the fiscal-year rollover wizard.</summary>
Public Class FunctionKeyExceptionTests

    Private Const WM_KEYDOWN As Integer = &H100

    ''' <summary>
    ''' An exception out of the key's handler (the wizard re-throws a failed pre-check) is shown through UIUtil
    ''' and the key's pre-processing, which Mono's message loop runs for the key unguarded, ends as taken.
    ''' </summary>
    <Fact>
    Public Sub AnExceptionOutOfAFunctionKeyIsShownAndTheProgramGoesOn()
        Dim shown As String = Nothing
        AddHandler Application.ThreadException, AddressOf Program.ShowThreadException
        Try
            Using frm As New FormBase(), fn As New JalnorexFunctionControl(), timer As New Timer With {.Interval = 100}
                frm.Controls.Add(fn)
                fn.F10KeyText = "開始"
                AddHandler fn.F10KeyDown, Sub() Throw New Pap05InvalidOperationException("処理年度更新事前チェック処理が異常終了しました。")
                AddHandler timer.Tick,
                    Sub()
                        Dim box As frmFwkMessageInfo = Application.OpenForms.OfType(Of frmFwkMessageInfo)().FirstOrDefault()
                        If box IsNot Nothing Then
                            shown = box.MessageText
                            box.DialogResult = DialogResult.OK
                        End If
                    End Sub
                frm.Show()
                timer.Start()
                Dim key As Message = Message.Create(frm.Handle, WM_KEYDOWN, New IntPtr(Keys.F10), IntPtr.Zero)
                Assert.Equal(PreProcessControlState.MessageProcessed, frm.PreProcessControlMessage(key))
            End Using
        Finally
            RemoveHandler Application.ThreadException, AddressOf Program.ShowThreadException
        End Try
        Assert.Equal("処理年度更新事前チェック処理が異常終了しました。", shown)
    End Sub

End Class
