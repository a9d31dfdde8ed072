' Settings dialog that reads one flag through the service gateway into a check box when it loads.
' The first button copies the box state into the form-level data object, saves it through the same
' gateway, and closes the dialog. That data object is the only state shared between the handlers.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway

Public Class frmCmmSystemModeSettei

    ''' <summary>
    ''' Only ReplaceOpen is set on this object before each save.
    ''' </summary>
    Private form As New SystemModeSetteiData
    Private Sub frmCmmSystemModeSettei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim service As New CmmSystemModeSetteiBusinessLogicGW

        Dim dt As DataTable
        Dim i As Integer

        Dim resultData As SystemModeSetteiResultData
        resultData = service.GetActionSettei(Me.UserContext)
        ' A Nothing result leaves the check box at its designer default.
        If resultData Is Nothing Then Exit Sub

        dt = resultData.SetteiData.Tables(0)
        ' i is never assigned, so it stays 0 and this reads the first column of the first row. A
        ' table with no rows throws here.
        If CBool(dt.Rows(i).Item(0)) Then
            chkAlwaysReplaceForm2.Checked = True
        Else
            chkAlwaysReplaceForm2.Checked = False
        End If

    End Sub

    Private Sub JalnorexButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JalnorexButton2.Click
        'キャンセルボタンクリック
        Me.Close()
    End Sub

    Private Sub chkAlwaysReplaceForm2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlwaysReplaceForm2.CheckedChanged

    End Sub

    Private Sub JalnorexButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JalnorexButton1.Click
        Dim service As New CmmSystemModeSetteiBusinessLogicGW
        Dim resultData As SystemModeSetteiResultData

        If chkAlwaysReplaceForm2.Checked = True Then
            form.ReplaceOpen = True
        Else
            form.ReplaceOpen = False
        End If

        resultData = service.SetActionSettei(Me.UserContext, Me.form)
        ' A Nothing result keeps the dialog open.
        If resultData Is Nothing Then Exit Sub

        Me.Close()
    End Sub

End Class
