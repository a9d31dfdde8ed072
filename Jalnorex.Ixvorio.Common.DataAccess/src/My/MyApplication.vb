#If _MyType <> "Empty" Then

Namespace My
    ' 次のボックス内のイベントはこのアプリケーションで使用でき、
    ' 特別な処理を行うのに便利です:
    ' 
    ' StartUp: アプリケーションが起動したときに初期化されます。
    ' 起動フォームが作成される前に発生します。
    ' Shutdown: アプリケーションが終了するときに発生します。
    ' アプリケーションがクラッシュすると発生しません。
    ' UnhandledException: ハンドルされていない例外がアプリケーションで発生した場合に発生します。
    ' NetworkAvailabilityChanged: ネットワーク接続が確立または切断された場合に発生します。
    Partial Friend Class MyApplication

    End Class
End Namespace

#End If
