' Shows the module update history for one subsystem in a multi-row sheet and opens a row's
' document when its path cell is clicked. On Load the form puts the subsystem name in a label and
' sets keyboard navigation on the sheet. It then fetches a DataSet through the download logic
' gateway for the subsystem ID and binds it to the sheet. Rows whose document path is empty are
' disabled. The click handler relies on that disabled state to ignore those rows. Both properties
' are read only during Load, so they must be set before the form is shown.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' モジュール更新履歴クラス
''' </summary>
''' <remarks></remarks>
<ClassVersionAttribute("4.00.4")>  _
Public Class frmCmmUpdateHistory
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "列インデックス"

    ''' <summary>
    ''' 列インデックス:更新日付
    ''' </summary>
    ''' <remarks></remarks>
    Private UpdateDate As Integer = 0
    ''' <summary>
    ''' 列インデックス:モジュールID
    ''' </summary>
    ''' <remarks></remarks>
    Private ModuleID As Integer = 1
    ''' <summary>
    ''' 列インデックス:モジュール名
    ''' </summary>
    ''' <remarks></remarks>
    Private ModuleName As Integer = 2
    ''' <summary>
    ''' 列インデックス:ドキュメントパス
    ''' </summary>
    ''' <remarks></remarks>
    Private DocumentPath As Integer = 3
    ''' <summary>
    ''' 列インデックス:ドキュメントパス文字列
    ''' </summary>
    ''' <remarks></remarks>
    Private PathStr As Integer = 4

#End Region

    ''' <summary>
    ''' サブシステムID
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SubSystemID As String = "Fwk"

    ''' <summary>
    ''' サブシステム名称
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SubSystemName As String = "基本システム"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' サブシステムID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Jalnorex")> _
    <DefaultValue("")> _
    <Description("サブシステムIDを取得または設定します")> _
    Public Property SubSystemID() As String
        Get
            ' Read once by Load when it requests the history rows; changing it afterwards does not
            ' reload the sheet.
            Return m_SubSystemID
        End Get
        Set(ByVal Value As String)
            m_SubSystemID = Value
        End Set
    End Property

    ''' <summary>
    ''' サブシステム名称
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Jalnorex")> _
    <DefaultValue("")> _
    <Description("サブシステム名称を取得または設定します")> _
    Public Property SubSystemName() As String
        Get
            ' Copied into the label only during Load.
            Return m_SubSystemName
        End Get
        Set(ByVal Value As String)
            m_SubSystemName = Value
        End Set
    End Property

#Region "表示処理"

    ''' <summary>
    ''' フォームのLoad
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmUpdateHistory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            '画面表示項目設定
            Me.lblSystemName.Text = m_SubSystemName

            ' Drawing stays off while the sheet is configured, bound and scanned, and is turned
            ' back on after the cell loop.
            Me.shtHistory.Redraw = False
            ' Enter moves down, Tab moves from cell to cell, and Enter on the last cell wraps to
            ' the first cell.
            Me.shtHistory.EnterMoveDirection = Jalnorex.Ixvorio.Framework.UI.JalnorexMultiRowSheetEx.Direction.Down
            Me.shtHistory.Controller.IsMoveOnTab = True
            Me.shtHistory.Controller.IsCellMoveOnTab = True
            Me.shtHistory.LastEnter = JalnorexMultiRowSheetEx.LastCellEnter.FirstCell

            '表示データ取得
            Dim logic As New FwkModuleDownLoadLogicGW
            ' The rows depend on both the current UserContext and the subsystem ID field.
            Dim ds As System.Data.DataSet = logic.GetUpdateHistory(UserContext, Me.m_SubSystemID)
            ' DataSourceの設定
            Me.shtHistory.DataSource = ds
            ' The returned DataSet must contain a table named "UpdateHistory", or the binding has
            ' no rows to show.
            Me.shtHistory.DataMember = "UpdateHistory"

            Me.shtHistory.Controller.InitCell()

            ' Text <= "" holds only for empty text, because VB compares a Nothing string as "".
            ' Each such path cell is disabled so that clicks on it do nothing.
            For Row As Integer = 0 To Me.shtHistory.MaxMRows - 1
                'DocumentPathが空欄の場合、Enabled=Falseとする
                If Me.shtHistory.Item(Row, "DocumentPath").Text <= "" Then
                    Me.shtHistory.Item(Row, "DocumentPath").Enabled = False
                End If
            Next

            Me.shtHistory.Redraw = True
        Catch ex As Exception
            '例外ハンドラ
            UIUtil.ShowErrorMessage("更新履歴画面の表示に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            ' The full exception text goes to the trace log after the user sees a generic message.
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString())
            ' Any failure while loading closes the form instead of leaving a half-bound sheet.
            CloseMe()
        End Try
    End Sub

#End Region

#Region "閉じる処理"
    ''' <summary>
    ''' ボタン閉じるのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub

#End Region

#Region "ファイル表示処理"
    ''' <summary>
    ''' シートのCellClick
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtHistory_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MClickEventArgs) Handles shtHistory.CellClick

        Dim Row As Integer  '行番号
        Dim path As String

        'ドキュメントパス格納列のCellClickのみ処理を行う
        If e.Position.Column = Me.DocumentPath Then
            ' Only clicks in column index 3, the DocumentPath field, reach this point; the row is
            ' taken from the multi-row position.
            Row = e.Position.MRow
            path = Me.shtHistory.Item(Row, "DocumentPath").Text
        Else
            Exit Sub
        End If

        Try
            ' Disabled cells, meaning those with empty paths marked during Load, exit without
            ' opening anything.
            If Not Me.shtHistory.Item(Row, "DocumentPath").Enabled Then
                Exit Sub
            End If
            ' The path is handed to the shell, so a document opens in its associated application;
            ' a missing or invalid path throws and is caught below.
            System.Diagnostics.Process.Start(path)
        Catch ex As Exception
            '例外ハンドラ
            UIUtil.ShowErrorMessage("添付ファイルの表示に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            ' The attempted path is appended to the exception text so the failing document can be
            ' identified in the log.
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString() & path)
        End Try

    End Sub

#End Region

End Class
