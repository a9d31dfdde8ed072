''' <summary>
''' Base control that lets derived controls report a sub-system ID's checked state; RaiseCheckChange
''' raises CheckChange with the same two values.
''' </summary>
<Framework.Library.Attribute.ClassVersionAttribute("2.11.0")> _
Public Class CmmTransferShijiBase

#Region "コンストラクタ"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
#End Region

#Region "イベント"
    Public Event CheckChange(ByVal subSystemID As String, ByVal isChecked As Boolean)
#End Region

#Region "メソッド"
#Region "protectedメソッド"
#Region "CheckChangeイベントを発生"
    Protected Sub RaiseCheckChange(ByVal subSystemID As String, ByVal isChecked As Boolean)
        RaiseEvent CheckChange(subSystemID, isChecked)
    End Sub
#End Region
#End Region
#End Region

End Class
