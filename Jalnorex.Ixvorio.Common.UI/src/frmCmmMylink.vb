' Shows the user's saved links in a two-column sheet and opens a link when its cell is clicked. On
' load, the link list is fetched through the gateway into MylinkResultData, and one row is added
' per record. F8 passes that same data to a settings dialog. If the dialog returns OK, the sheet
' is emptied and refilled the same way. F12 closes this form, and SF12 asks FormController to
' close all forms.
Imports Jalnorex.Ixvorio.Framework.UI
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersion("10.0.0")> _
Public Class frmCmmMylink
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    ''' <summary>
    ''' Latest fetched list, shared by load, the F8 hand-off and the reload.
    ''' </summary>
    Private MylinkResultData As New Jalnorex.Ixvorio.Common.Data.MylinkResultData
    Private MylinkLogic As New Jalnorex.Ixvorio.Common.UI.ServiceGateway.CmmMylinkLogicGW
    ''' <summary>
    ''' Carrier handed to the settings dialog; its MylinkData is pointed at the current result just
    ''' before opening.
    ''' </summary>
    Private MylinkData As New MylinkDataHolder

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmCmmMylink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '画面の初期化
        Me.shtMylink.Controller.InitSheet()
        'マイリンク情報を取得する
        MylinkResultData = MylinkLogic.GetMylinkList(UserContext)

        'シートに行を追加する
        For i As Integer = 0 To MylinkResultData.MylinkData.Tables("MyLinkList").Rows.Count - 1
            Dim titleCell As New GrapeCity.Win.ElTabelle.Editors.LinkLabelEditor
            Dim linkCell As New GrapeCity.Win.ElTabelle.Editors.LinkLabelEditor
            ' AddLine must run before row i is sized or given editors. An empty table leaves the
            ' sheet without rows.
            Me.shtMylink.Controller.AddLine()

            Me.shtMylink.Rows(i).Height = 38

            ' Column 0 shows the title but links to the address; column 1 shows and links the
            ' address itself.
            titleCell.Text = MylinkResultData.MylinkData.Tables("MyLinkList").Rows(i).Item("MylinkTitle")
            titleCell.LinkString = MylinkResultData.MylinkData.Tables("MyLinkList").Rows(i).Item("MylinkHomeAddress")
            linkCell.Text = MylinkResultData.MylinkData.Tables("MyLinkList").Rows(i).Item("MylinkHomeAddress")
            linkCell.LinkString = MylinkResultData.MylinkData.Tables("MyLinkList").Rows(i).Item("MylinkHomeAddress")
            Me.shtMylink.Item(0, i).Editor = titleCell
            Me.shtMylink.Item(1, i).Editor = linkCell
        Next
    End Sub

    Private Sub shtMylink_CellClick(sender As Object, e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles shtMylink.CellClick
        ' Moving the current cell to the clicked one makes CellEditor return that cell's editor,
        ' which the cast expects to be a link editor.
        Me.shtMylink.CellPosition = New GrapeCity.Win.ElTabelle.Position(e.Column, e.Row)
        Dim LinkAddress As String = DirectCast(shtMylink.CellEditor, GrapeCity.Win.ElTabelle.Editors.LinkLabelEditor).LinkString
        Try
            Dim MyLinkJump As Process
            ' Process.Start hands the address to the shell; any failure is shown with the address
            ' and the error text.
            MyLinkJump = Process.Start(LinkAddress)
        Catch ex As Exception
            UIUtil.ShowWarningMessage(LinkAddress & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub uclBaseFunctionControl_F8KeyDown() Handles uclBaseFunctionControl.F8KeyDown
        'マイリンク管理への遷移
        Dim form As New frmCmmMylinkSettei
        Dim rowCount As Integer = 0
        Dim maxRow As Integer = Me.shtMylink.Rows.Count
        ' The dialog receives the same data set, not a separate copy made here.
        MylinkData.MylinkData = MylinkResultData.MylinkData

        If FormController.Instance.ShowDialog(form, Me, MylinkData) = System.Windows.Forms.DialogResult.OK Then
            MylinkResultData.MylinkData.Clear()
            '全ての行を削除する
            Do Until maxRow = 0
                ' Deletes from the last row down, so for 3 rows it removes indexes 2, 1, 0 and
                ' each index stays valid.
                Me.shtMylink.Controller.DeleteLine(maxRow - 1)
                maxRow = maxRow - 1
            Loop
            '画面の初期化
            Me.shtMylink.Controller.InitSheet()

            'マイリンク情報を取得する
            MylinkResultData = MylinkLogic.GetMylinkList(UserContext)
            'シートに行を追加する
            For i As Integer = 0 To MylinkResultData.MylinkData.Tables("MyLinkList").Rows.Count - 1
                Dim titleCell As New GrapeCity.Win.ElTabelle.Editors.LinkLabelEditor
                Dim linkCell As New GrapeCity.Win.ElTabelle.Editors.LinkLabelEditor
                Me.shtMylink.Controller.AddLine()

                Me.shtMylink.Rows(i).Height = 38

                titleCell.Text = MylinkResultData.MylinkData.Tables("MyLinkList").Rows(i).Item("MylinkTitle")
                titleCell.LinkString = MylinkResultData.MylinkData.Tables("MyLinkList").Rows(i).Item("MylinkHomeAddress")
                linkCell.Text = MylinkResultData.MylinkData.Tables("MyLinkList").Rows(i).Item("MylinkHomeAddress")
                linkCell.LinkString = MylinkResultData.MylinkData.Tables("MyLinkList").Rows(i).Item("MylinkHomeAddress")
                Me.shtMylink.Item(0, i).Editor = titleCell
                Me.shtMylink.Item(1, i).Editor = linkCell
            Next
            ' Turns drawing back on after the refill.
            Me.shtMylink.Redraw = True
        End If
    End Sub

    Private Sub uclBaseFunctionControl_F12KeyDown() Handles uclBaseFunctionControl.F12KeyDown
        Me.Close()
    End Sub

    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunctionControl.SF12KeyDown
        FormController.Instance.AllClose()
    End Sub

End Class
