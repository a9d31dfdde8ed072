' Shows a titled message with an icon and a beep; the OK and Abort buttons each record a choice
' and close the form, and the Closing handler passes that choice on as DialogResult.
Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI

Public Class frmCmmMessageWithKillButton

    Private myMessageIndex As Integer = 0
    Private myMessageInfoCollection As MessageInfoCollection
    Private myMessageTitle As String
    Private myMessageText As String
    ''' <summary>
    ''' Starts as OK, so closing the window any other way, such as the title-bar close box, still
    ''' reports OK.
    ''' </summary>
    Private myDialogResult As DialogResult = DialogResult.OK
    Public Sub New(ByVal MessageTitle As String, ByVal MessageText As String)
        InitializeComponent()
        myMessageTitle = MessageTitle
        myMessageText = MessageText
    End Sub
    Private Sub frmCmmMessageWithKillButton_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Text = myMessageTitle
        txtMessageShow.Text = myMessageText
        ' Index 1 is the list's second image, which must exist or loading fails.
        picIconShow.Image = ImageList1.Images(1)
        UIUtil.JalnorexBeep()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        myDialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnAbort_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAbort.Click
        myDialogResult = DialogResult.Abort
        Close()
    End Sub

    Private Sub frmCmmMessageWithKillButton_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' Close on a modal form sets DialogResult to Cancel, so the recorded choice is written
        ' back here for ShowDialog to return.
        DialogResult = myDialogResult
    End Sub
End Class
