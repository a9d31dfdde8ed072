' Dialog form whose OK and Cancel buttons set the matching DialogResult and then close it, so a
' caller's ShowDialog returns that choice.
Partial Public Class frmTransferSetteiNencho
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
