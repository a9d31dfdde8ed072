' A selection screen for history lists. On load it takes the processing kind (ShoriKbn) from the
' CommonBackupDataHolder it was given. Each button opens either the program history list or the
' data history list as a modal dialog through FormController, passing a new holder that carries
' the same kind. Any error shows a common message and is logged through CmmCommon.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.UIUtil
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersionAttribute("1.0.0")> _
Partial Public Class frmCmmHistoryShoriSelect
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "定数・変数定義"


    '処理種別
    Private m_processShubetu As String

    ''' <summary>
    ''' Used only to write caught exceptions to the log.
    ''' </summary>
    Private PrvObjCommon As New CmmCommon
#End Region

#Region "コンストラクタ"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "イベント"
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    Private Sub btnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        Try
            Dim frm As New frmCmmProgramListHistory

            ' Each click builds a new holder, so the child form gets only the processing kind and
            ' no other state from this form.
            Dim data As New CommonBackupDataHolder()

            data.ShoriKbn = m_processShubetu

            Dim result As DialogResult = FormController.Instance.ShowDialog(frm, Me, data)

        Catch ex As Exception
            ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    Private Sub btnData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnData.Click
        Try
            Dim frm As New frmCmmDataListHistory

            Dim data As New CommonBackupDataHolder()

            data.ShoriKbn = m_processShubetu

            Dim result As DialogResult = FormController.Instance.ShowDialog(frm, Me, data)

        Catch ex As Exception
            ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub


    Private Sub frmCmmHistoryShoriSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' If DataHolder is missing or of another type, this throws, and the catch closes the
            ' form.
            Dim prmDataHolder As CommonBackupDataHolder = CType(DataHolder, CommonBackupDataHolder)
            m_processShubetu = prmDataHolder.ShoriKbn

        Catch ex As Exception
            ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")

            ' Closes the form after reporting the error, because both buttons depend on the
            ' processing kind read above.
            Me.Close()
        End Try

    End Sub

#End Region

End Class
