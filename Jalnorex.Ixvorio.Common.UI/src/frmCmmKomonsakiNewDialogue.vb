''' <summary>
''' Lets the user choose between creating a client from scratch or by copying, records that choice
''' as a flag on a data holder, and closes with OK; the close button returns Cancel and leaves the
''' flag untouched. On load, the private holder is replaced by the form's DataHolder when one is
''' set, so the flag the buttons write lands in the caller's object.
''' </summary>
Public Class frmCmmKomonsakiNewDialogue
    ''' <summary>
    ''' Starts as a fresh instance and is used as is when no DataHolder is supplied.
    ''' </summary>
    Private KomonsakiNewDataHolder As New KomonsakiNewDataHolder

    ''' <summary>
    ''' 顧問先を新規に作成する場合のボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNewSakusei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewSakusei.Click
        Try
            ' True means a new client. The copy button writes False. Setting DialogResult closes a
            ' modally shown dialog.
            Me.KomonsakiNewDataHolder.KomonsakiNewFlg = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Throw New Pap05CommonUIException("エラーです。", ex)
        End Try
    End Sub

    ''' <summary>
    ''' 顧問先を複写して作成ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCopySakusei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopySakusei.Click
        Try
            Me.KomonsakiNewDataHolder.KomonsakiNewFlg = False
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Throw New Pap05CommonUIException("顧問先新規作成画面を開けません。", ex)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じるボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' 顧問先新規作成画面のHoldeを初期化
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmKomonsakiNewDialogue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before any click, so the buttons write into the caller's holder. CType throws if
        ' DataHolder holds another type.
        If Not Me.DataHolder Is Nothing Then
            KomonsakiNewDataHolder = CType(DataHolder, KomonsakiNewDataHolder)
        End If
    End Sub
End Class
