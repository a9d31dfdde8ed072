' Searches for the typed word inside the frmCmmInfo form held in CalledForm, which the opener must
' assign before the first search or close. Each click passes the word to CalledForm.SearchString,
' along with a flag that is True for a new word and False when the word is unchanged.
' beforeSearchWord carries the last word from one click to the next. The public isClosed is
' cleared on load and set on closing, after CalledForm.ClearColor removes the search colouring.
' Enter in the text box runs the same path as the search button.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>
''' 文字検索処理
''' </summary>
''' <remarks></remarks>
<ClassVersion("11.0.0")> _
Public Class frmCmmInfoWordSearch

#Region "メンバ"
    Public CalledForm As frmCmmInfo = Nothing
    Public isClosed As Boolean = False
    ''' <summary>
    ''' Holds the last word searched and is compared with the box on each click. It is reset to
    ''' Nothing when nothing is found.
    ''' </summary>
    Private beforeSearchWord As String = Nothing
#End Region

#Region "フォーム起動処理"
    ''' <summary>
    ''' フォーム起動処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmInfoWordSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'フラグを初期化します
            isClosed = False
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "終了時処理"
    ''' <summary>
    ''' 終了時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmInfoWordSearch_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' isClosed is set only after ClearColor returns, because the empty Catch skips the rest of
        ' the block on any error.
        Try
            '検索した項目の色をクリアします
            CalledForm.ClearColor()

            'フラグを設定します。
            isClosed = True

        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "検索ボタン押下処理"

    ''' <summary>
    ''' 検索ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim firstSearch As Boolean
        Dim searchWord As String = txtWord.Text
        Dim searchIndex As Integer = 0

        Try
            '再検索処理
            If txtWord.Text.Equals(beforeSearchWord) = True Then
                firstSearch = False
            Else
                firstSearch = True
            End If
            ' The word is stored before searching, so a following click with unchanged text is
            ' sent with firstSearch False.
            beforeSearchWord = txtWord.Text

            '検索処理を行います
            searchIndex = CalledForm.SearchString(firstSearch, searchWord)
            '次を検索を押下可能にするか設定します
            If searchIndex > -1 Then
                ' Any index of 0 or more counts as a hit. The caption stays "次を検索" until the box
                ' is emptied.
                btnSearch.Text = "次を検索"
            ElseIf searchIndex = -1 Then
                '見つからなかったコメントを表示します
                UIUtil.ShowInfomationMessage("該当する情報はありません。", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False)
                ' Forgetting the word makes the next click count as a first search. For example,
                ' "abc" not found sets beforeSearchWord to Nothing, so the next "abc" click sends
                ' True.
                beforeSearchWord = Nothing
                txtWord.Focus()
            Else
                ' For a result below -1 no message is shown; only the focus returns to the box.
                txtWord.Focus()
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("検索ボタン押下処理でエラー発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

#End Region

#Region "閉じるボタン押下処理"

    ''' <summary>
    ''' 閉じるボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            '閉じる
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "文字入力KeyDown処理"

    Private Sub txtWord_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtWord.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter in the box takes the same path as clicking the search button.
                btnSearch.PerformClick()
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "文字入力KeyPress処理"

    Private Sub txtWord_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtWord.KeyPress
        Try
            'EnterとESCのキー入力を無効化
            If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
                ' Enter was already handled in KeyDown, so marking the key handled here stops the
                ' character from reaching the box.
                e.Handled = True
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "テキスト変更処理"
    ''' <summary>
    ''' テキストに変更があった場合に検索ボタンのテキストを変更します
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtWord_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtWord.TextChanged
        Try
            ' The caption goes back to "検索" only when the box is empty. Changing to another
            ' non-empty word keeps "次を検索", although that word is still sent as a first search.
            If txtWord.Text = String.Empty Then
                '検索ボタンのテキストを変更します。
                btnSearch.Text = "検索"
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
