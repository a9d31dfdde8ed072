''' <summary>
''' Displays a framework-based form whose two handled buttons both just close it.
''' </summary>
<Framework.Library.Attribute.ClassVersionAttribute("13.0.0")> _
Public Class frmCmmUserPermissionCheck
    Inherits Framework.UI.FormBase

    ''' <summary>
    ''' Bound to btnOpenUserSettei clicks; it only closes this form.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenUserSettei.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Bound to btnClose clicks, closing the form the same way.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
