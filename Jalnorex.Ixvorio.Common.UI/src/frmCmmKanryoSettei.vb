' Lets the user choose whether completion checking is used. On load, the current flag is fetched
' through the service gateway and shown as option 0 (on) or 1 (off). When the form closes, the
' chosen option is sent back through the same gateway. Saving happens in the Closing handler, so
' any close of this form, including the F12 handler, writes the setting. Most function keys are
' disabled on load; F12 closes this form, and Shift+F12 goes through the FormController instance.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

Public Class frmCmmKanryoSettei

    ''' <summary>
    ''' Reused request object; Closing sets only its KanryoKbn before passing it to SetKanryoKbn.
    ''' </summary>
    Private form As New Data.KanryoHyojiData

    '************************************************************
    ''' <summary>
    ''' フォームLoad 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 2012/02/08 作成
    ''' </history>
    '''**********************************************************
    Private Sub frmCmmKanryoSettei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            Dim gw As New ServiceGateway.CmmKanryoHyojiBusinessLogicGW()

            Dim ds As DataSet

            ds = gw.GetKanryoKbn(Me.UserContext)

            ' With no DataSet the method returns before the option and the function keys are set,
            ' so both keep their designer state.
            If ds Is Nothing Then
                Exit Sub
            End If

            Dim dt As DataTable = ds.Tables(0)

            ' n is never assigned, so it stays 0 and the first row's first column is read; an
            ' empty table throws here and ends in the Catch message.
            Dim n As Integer

            ' A true flag selects option 0 and anything else selects option 1; Closing maps them
            ' back the same way.
            If NullReplace.NBool(dt.Rows(n).Item(0)) = True Then
                Me.optComp.CheckedIndex = 0
            Else
                Me.optComp.CheckedIndex = 1
            End If

            ' F1, F12 and SF12 are not touched here; F12 and SF12 are the keys this form handles.
            With Me.JalnorexFunctionControl1

                .F11Enabled = False
                .F2Enabled = False
                .F3Enabled = False
                .F4Enabled = False
                .F5Enabled = False
                .F6Enabled = False
                .F7Enabled = False
                .F8Enabled = False
                .F9Enabled = False
                .F10Enabled = False
                .F11Enabled = False
                .SF11Enabled = False
                .SF1Enabled = False
                .SF2Enabled = False
                .SF3Enabled = False
                .SF4Enabled = False
                .SF5Enabled = False
                .SF6Enabled = False
                .SF7Enabled = False
                .SF8Enabled = False
                .SF9Enabled = False
                .SF10Enabled = False
                .SF11Enabled = False
            End With


        Catch ex As Exception
            UIUtil.ShowErrorMessage("完了チェック利用設定画面の表示に失敗しました。" _
                       & vbCrLf & ex.Message _
                       , MessageBoxButtons.OK, MessageBoxIcon.Error, False)

        End Try


    End Sub

    '************************************************************
    ''' <summary>
    ''' F12キー:終了押下時
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' 2011/12/2 作成
    ''' </history>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        Try
            '終了処理を行う。
            Me.Close()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" _
                        & vbCrLf & ex.Message _
                        , MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    '************************************************************
    ''' <summary>
    ''' SF12キー:全終了押下時処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' 2011/12/2 作成
    ''' </history>
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        FormController.Instance.AllClose()
    End Sub

    '************************************************************
    ''' <summary>
    ''' フォームClose時処理
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' <para>2017/01/06 新規作成</para>
    ''' </history>
    Private Sub frmCmmKanryoSettei_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'ServiceGatewayのインスタンス生成
        Dim gw As New ServiceGateway.CmmKanryoHyojiBusinessLogicGW

        ' Index 0 becomes True and any other index becomes False, so index 1 stores False.
        If Me.optComp.CheckedIndex = 0 Then
            Me.form.KanryoKbn = True
        Else
            Me.form.KanryoKbn = False
        End If
        Dim data As Data.KanryoHyojiResultData = gw.SetKanryoKbn(Me.UserContext, Me.form)

        If data Is Nothing Then Exit Sub

    End Sub

End Class
