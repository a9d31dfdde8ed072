' Declares the member state and designer controls of a form built on FormBase: column index
' constants for a category sheet, two data tables, a progress dialog field and the WithEvents
' control fields. The constructor runs InitializeComponent so the controls exist before use, and
' Dispose releases the component container before handing off to the base class.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.BaseGrid
Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Library

<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("11.0.1")> _
Partial Public Class frmCmmTodokedeRenkei
    Inherits FormBase

#Region "メンバー定数"

    '列幅の差分
    Private m_intDiff As Integer
    '列幅
    Private m_intColWidth As Integer

    '定数
    Private CATEGORY_EMPTY_STRING As Integer = 0

    'カテゴリシート
    Private Const ColFormName As Integer = 0 '受信ヘッダーの届出名の列
    ''' <summary>
    ''' Together with ColFormName these form the consecutive zero-based indices 0 to 3; each must
    ''' stay distinct or two values would share one column.
    ''' </summary>
    Private Const ColFormID As Integer = 1 '受信テーブルの列
    Private Const ColHelpID As Integer = 2 '受信テーブルの列
    Private Const ColKisaiID As Integer = 3 '受信テーブルの列
    ''' <summary>
    ''' Unlike ComboTable, which is created with the form instance, FormTable starts as Nothing and
    ''' must be assigned before any of its members are used.
    ''' </summary>
    Private FormTable As DataTable
    'フォームヘルプ系ダイアログを表示し、親子に分かれたデータを取得する場合、親子の対応関係を入れてデータを取得するためテーブルの宣言
    Private ComboTable As New DataTable

    Private Const ColumnExportFolderPath As String = "ExportFolderPath"

    Private Const DrillDownLevels As Integer = 5

    '進捗用ダイアログ
    Private PrgFrm As JalnorexProgressDialog

    Private m_fixGuideDate As FixGuideData

#End Region

    ''' <summary>
    ''' The WithEvents control fields below are Nothing until InitializeComponent assigns them, so
    ''' it must run before any control is touched.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing True), not during
        ' finalization; the Nothing check covers a form whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called unconditionally so FormBase releases its own resources on both the explicit and
        ' the finalizer path.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new instance to one of
    ''' these fields moves its handlers to that instance.
    ''' </summary>
    Friend WithEvents JalnorexHeaderControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents staMenu As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents uclBaseFunction As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents JalnorexPanel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexSplitter1 As Jalnorex.Ixvorio.Framework.UI.JalnorexSplitter
    Friend WithEvents JalnorexPanel2 As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexPanel3 As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents WorkBook1 As GrapeCity.Win.ElTabelle.WorkBook
    ''' <summary>
    ''' Protected rather than Friend, so forms inheriting this class can reach this group box.
    ''' </summary>
    Protected WithEvents JalnorexGroupBox2 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblKoteiGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents SerchTextBox As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents CategorySerchCombo As Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents SerchButton As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents CategoryTree As Jalnorex.Ixvorio.Framework.UI.JalnorexTree
    Friend WithEvents SelectGroupBox As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents FormSerchLabelName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents KeywordLabelName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents CategoryLabelName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents TreeLabelName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents FormTopButton As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents SerchPictureBox As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents CategoryPictureBox As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents TreePictureBox As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents Updatelbl As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents EditRadioButton As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents CenterRadioButton As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents CreateRadioButton As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents EditorRadioButton As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents EditPanel As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents SummarySheet As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
    Friend WithEvents lblWarning As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
