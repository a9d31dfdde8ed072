''' <summary>
''' サイドメニュー ホーム画面 パーツクラス
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CmmSideMenuHome
    Inherits CmmSideMenuPageBase

    ''' <summary>
    ''' Control setup must run here, before the part is shown or its fields are read.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, not on the finalizer path, and
            ' only if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, so base cleanup still runs if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnLoungeSearch As Framework.UI.JalnorexButton

    ''' <summary>
    ''' 前遷移グループフラグ
    ''' </summary>
    Private lastPageFlag As Boolean = False

End Class
