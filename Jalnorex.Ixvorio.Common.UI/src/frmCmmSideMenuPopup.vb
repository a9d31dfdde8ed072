' Hosts an embedded browser in a popup form with back, forward and refresh buttons and an address
' box, and closes the popup itself when it only served a file download. On Load the form stores
' its browser's Application object in the shared data holder and starts a background worker. When
' a page asks for a new window, NewWindow3 opens another instance of this form with a fresh holder
' carrying e.ppDisp, then hands the holder's ppDisp back to the event. The worker polls for the
' file download dialog, and unless a document finished loading or the form is closing, its
' completion handler closes the form. isDocumentCompleted is the state shared between the UI
' thread and the worker.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI

<ClassVersion("10.0.2")> _
Public Class frmCmmSideMenuPopup

#Region "起動時関数"
    ''' <summary>
    ''' フォームDLL呼び出し関数宣言
    ''' </summary>
    Public Declare Auto Function FindWindow Lib "user32.dll" ( _
          ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
#End Region


#Region "コンストラクタ・デストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Navigating to about:blank when no ActiveX instance exists yet makes the underlying
        ' browser object get created, so that Load can read Browser.Application; Navigated shows
        ' this page as an empty address box.
        If webBrowser.ActiveXInstance Is Nothing Then
            webBrowser.Navigate("about:blank")
        End If
    End Sub
#End Region


#Region "プロパティ"
    ''' <summary>
    ''' ブラウザコントロールへの参照
    ''' </summary>
    Public ReadOnly Property Browser() As Framework.UI.JalnorexBrowser
        Get
            Return Me.webBrowser
        End Get
    End Property
#End Region


#Region "フォームイベント"
    ''' <summary>
    ''' Formの初期化処理を行う
    ''' </summary>
    Private Sub frmCmmSideMenuPopup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '＜デザイナーを開かない設定の条件式＞
        If (Me.DesignMode) Then
            ' In the designer nothing below runs, so there is no DataHolder cast and no worker
            ' start at design time.
            Return
        End If

        ' DataHolder must be a CmmSideMenuDataHolder; otherwise the cast throws, the error message
        ' is shown, and the worker is never started.
        Try
            'IEブラウザ本体をDataHolderに設定

            CType(DataHolder, CmmSideMenuDataHolder).ppDisp = Me.Browser.Application
            Me.Browser.RegisterAsBrowser() = True

            'WebBrowserの一番最初は”戻る”、”進む”を非活性とする
            btnGoBack.Enabled = webBrowser.CanGoBack
            ' The buttons are seeded from the current state because the CanGo changed handler only
            ' runs once a value changes.
            btnGoForward.Enabled = webBrowser.CanGoForward

            'ファイルダウンロード画面自動操作用バックグラウンドワーカーを起動する
            bgWorker.RunWorkerAsync()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("画面起動時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    ''' <summary>
    ''' フォームクローズ時にバックグラウンドワーカーを停止する
    ''' </summary>
    Private Sub frmCmmSideMenuPopup_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' CancelAsync only sets CancellationPending; the worker sees it within one 100 ms poll and
        ' ends with e.Cancel set, so RunWorkerCompleted does not call Close again.
        If bgWorker IsNot Nothing Then
            'ファイルダウンロード画面を探索していたバックグラウンドワーカーにキャンセルリクエストを送信 
            bgWorker.CancelAsync()

            'ファイルダウンロード画面を探索していたバックグラウンドワーカーを解放 
            bgWorker.Dispose()
        End If

    End Sub
#End Region


#Region "ブラウザコントロールイベント"
    ''' <summary>
    ''' 戻るボタンクリック時の処理を行う
    ''' </summary>
    Private Sub btnGoBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoBack.Click
        Try
            webBrowser.GoBack()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("戻るボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    ''' <summary>
    ''' 進むボタンクリック時の処理を行う
    ''' </summary>
    Private Sub btnGoForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoForward.Click
        Try
            webBrowser.GoForward()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("進むボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    ''' <summary>
    ''' 更新ボタンクリック時の処理を行う
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            webBrowser.Refresh()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("更新ボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub


    ''' <summary>
    ''' ブラウザそのものの動作を制御
    ''' </summary>
    Private Sub webBrowser_CanGoChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles webBrowser.CanGoBackChanged, webBrowser.CanGoForwardChanged
        Try
            ' One handler serves both change events and re-reads both flags, so the two buttons
            ' stay consistent whichever flag changed.
            btnGoBack.Enabled = webBrowser.CanGoBack
            btnGoForward.Enabled = webBrowser.CanGoForward

        Catch ex As Exception
            UIUtil.ShowErrorMessage("CanGoBack または CanGoFoward の値変更時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    ''' <summary>
    ''' DocumentCompleted writes this on the UI thread and the worker reads it. It is never reset to
    ''' False, so once any page finishes loading the worker stops and the form no longer closes
    ''' itself.
    ''' </summary>
    Private isDocumentCompleted As Boolean = False
    ''' <summary>
    ''' Ajax通信等で頻発するDocumentCompleted時の処理
    ''' </summary>
    Private Sub webBrowser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webBrowser.DocumentCompleted
        Try
            'メインフォームのタイトルをブラウザに表示されているWebページタイトルと一致させる
            Me.Text = webBrowser.DocumentTitle

            'リンク（別タブで開く）クリック時にダウンロードダイアログを表示するために使用
            Me.isDocumentCompleted = True
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ドキュメント読み込み終了時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    ''' <summary>
    ''' 新しいドキュメントの読み込み開始時、アドレスバーの内容を更新する
    ''' </summary>
    Private Sub webBrowser_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles webBrowser.Navigated
        Try
            'アドレスバーに現在のURLを表示
            If webBrowser.Url.AbsoluteUri.Equals("about:blank") Then
                txtAddress.Text = String.Empty
            Else
                txtAddress.Text = webBrowser.Url.AbsoluteUri
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("新しいドキュメントの読み込み開始時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    ''' <summary>
    ''' リンク（別タブで開く）クリック時、新しいウィンドウを開く
    ''' </summary>
    Private Sub webBrowser_NewWindow3(ByVal sender As Object, ByVal e As Framework.UI.WebBrowserNewWindow3EventArgs) Handles webBrowser.NewWindow3
        Dim backup As Boolean
        Try
            ' The setting is saved and forced to False only for the duration of Open, and is put
            ' back in Finally even when Open throws.
            backup = LocalSettings.Instance.AlwaysReplaceForm
            LocalSettings.Instance.AlwaysReplaceForm = False

            ' The new holder carries the pending window's ppDisp into the new instance of this
            ' form. After Open returns, whatever the holder then holds goes back to e. If the new
            ' form's Load has run, that is its browser's Application, so the new window's content
            ' goes to that form.
            Dim popupDataHolder As New CmmSideMenuDataHolder()
            popupDataHolder.ppDisp = e.ppDisp

            FormController.Instance.Open("frmCmmSideMenuPopup", Me, True, popupDataHolder)

            e.ppDisp = popupDataHolder.ppDisp

        Catch ex As Exception
            UIUtil.ShowErrorMessage("新しいブラウザを開く時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            LocalSettings.Instance.AlwaysReplaceForm = backup
        End Try
    End Sub

    ''' <summary>
    ''' ログインページへのリンク（別タブで開く）に遷移した場合にクリックイベントが発火する
    ''' </summary>
    Private Sub webBrowser_WindowClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles webBrowser.WindowClosing
        Try
            ' Runs when the page asks to close its window; closing the form also runs FormClosing,
            ' which stops the worker.
            Me.Close()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("画面を閉じる時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub
#End Region


#Region "ファイルダウンロード画面自動操作用バックグラウンドワーカー"
    ''' <summary>
    ''' ファイルダウンロード画面を発見し、保存後、消えるのをまって画面を閉じます。
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork

        'ファイルダウンロード画面（タイトル固定の”ファイルのダウンロード”）が現れるのを待つ
        'もしくは、DocumentComplete（ページのロード終了通知イベント）が発生するのをまつ
        Do
            ' Polls every 100 ms. A completed document or a cancel request ends the wait with
            ' e.Cancel set, so the completion handler leaves the form open.
            System.Threading.Thread.Sleep(100)

            'キャンセルリクエストがある場合、処理をキャンセルする
            If Me.isDocumentCompleted OrElse bgWorker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            'ファイルダウンロード画面が発見できた場合にループを抜ける
        Loop While (FindWindow("#32770", "ファイルのダウンロード") = IntPtr.Zero)

        'ここまで来てやっと確実にファイルダウンロード画面がでている
        'でも、まだ閉じるのはまだ待って、ダウンロードダイアログが消え去るのを待つ

        'ファイルダウンロード画面が消え去るまで待つ
        'もしくは、DocumentComplete（ページのロード終了通知イベント）が発生するのをまつ
        Do
            ' In the second phase the dialog has been seen, and polling goes on until no window
            ' with that class and title remains, under the same exit conditions.
            System.Threading.Thread.Sleep(100)

            'キャンセルリクエストがある場合、処理をキャンセルする
            If Me.isDocumentCompleted OrElse bgWorker.CancellationPending Then
                e.Cancel = True
                Return
            End If

            'ファイルダウンロード画面が消えた場合にループを抜ける
        Loop While (FindWindow("#32770", "ファイルのダウンロード") <> IntPtr.Zero)

    End Sub

    ''' <summary>
    ''' キャンセルされていない場合、メインフォームを閉じる
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        ' Cancelled is True only when DoWork returned with e.Cancel set; if DoWork throws,
        ' Cancelled is False and the form still closes.
        If e.Cancelled Then
            Return
        End If

        ' Without an exception, this is reached only when the download dialog appeared and then
        ' went away before any document completed.
        Me.Close()

    End Sub
#End Region


End Class
