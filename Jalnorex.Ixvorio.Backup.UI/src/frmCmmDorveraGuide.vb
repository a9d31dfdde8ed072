' Shows a guide dialog whose link label holds a URL read from guide data. On load, the gateway
' logic is called with the current user context, and the URL is taken from the first row of the
' "CmmDorveraGuide" table. Clicking the label passes that text to the shell, and the end button
' closes the form. Any failure shows an error box and writes a log entry. A failure during load
' also closes the form.
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI

<ClassVersionAttribute("1.5.1")> _
Public Class frmCmmDorveraGuide

    Public CmmDorveraGuideData As CmmDorveraGuideData
    Private CmmDorveraGuideDS As DataSet = New DataSet
    Private CmmDorveraGuideLogic As CmmDorveraGuideLogicGW = New CmmDorveraGuideLogicGW
    Private PrvObjCommon As CmmCommon = New CmmCommon

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "   画面初期表示"
    'ロード処理
    Private Sub frmCmmDorveraGuide_Load(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles MyBase.Load
        Try
            Dim CommonAction As New CommonAction
            Me.CmmDorveraGuideData = _
                CmmDorveraGuideLogic.GetCmmDorveraGuideLogic(UserContext)
            ' The form keeps only the DataSet from the returned data object for the row lookup
            ' below.
            Me.CmmDorveraGuideDS = Me.CmmDorveraGuideData.CmmDorveraGuideDataDs

            Dim KeyJoken As String
            Dim SortExp As String
            Dim rows() As DataRow
            KeyJoken = ""
            SortExp = ""
            ' An empty filter and empty sort return every row in table order, and only rows(0) is
            ' read. With no rows, that index throws, which leads to the error box and closing the
            ' form.
            rows = Me.CmmDorveraGuideDS.Tables("CmmDorveraGuide").Select(KeyJoken, SortExp)

            linklblDorvera.Text = CommonAction.NullChangestr(rows(0).Item("YuiriURL"))
            ' An empty converted URL disables the label, so a click never starts a process with
            ' blank text.
            If linklblDorvera.Text = "" Then
                linklblDorvera.Enabled = False
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Stop, False)
            Call Me.PrvObjCommon.PubSubWriteLog(ex, "")
            Me.Close()
        End Try
    End Sub

    Private Sub linklblDorvera_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles linklblDorvera.Click
        Try
            ' Process.Start hands the text to the shell, which opens a URL with its default
            ' handler.
            System.Diagnostics.Process.Start(linklblDorvera.Text)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Stop, False)
            Call Me.PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close() ' Close, not Dispose: Mono leaves the owner of a disposed modal dialog disabled
    End Sub

#End Region

End Class
