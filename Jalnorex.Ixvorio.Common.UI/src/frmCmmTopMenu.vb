' Declares the state and controls of a top-menu form built on MenuBase, split across a partial
' class. The constructor calls InitializeComponent, and the Dispose override releases the
' components container before handing off to the base form. Fields hold service gateways, a
' progress dialog and status values that other parts of the class read and set. The controls are
' declared WithEvents so that Handles clauses elsewhere in the partial class can bind to them.
Imports System.Timers
Imports System.Data
Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

#Const ConvertManagement = False '自動変換機能

#Const enableDesktop = True
#Const ExportLater = False

Partial Public Class frmCmmTopMenu
    Inherits Framework.UI.MenuBase

#Region " インスタンス変数"

    ''' <summary>
    ''' Typed as FormBase and set to the form itself, so that WithEvents lets this class handle
    ''' events raised by the base form through Handles m_MyParent.
    ''' </summary>
    Private WithEvents m_MyParent As FormBase = Me

    Private MenuDataHolder As New MenuDataHolder        '顧問先名取得用データ読込クラス

    ''' <summary>
    ''' Stays Nothing until a dialog is assigned, so code that uses it must check for that first.
    ''' </summary>
    Private PrgFrm As Framework.UI.JalnorexProgressDialog

    '自動変換機能用(移行管理)
    Private ConvertManagement As DataSet
    ''' <summary>
    ''' Both gateways are created with the form, so they exist before any handler runs.
    ''' </summary>
    Private ConvertManagementGW As New Common.UI.ServiceGateway.CmmConvertManagementLogicGW
    Private ConvertControlGW As New Common.UI.ServiceGateway.CmmConvertControlLogicGW
    Private Result As Integer
    ''' <summary>
    ''' These default to Nothing, 0 and DateTime.MinValue until other code in the class assigns
    ''' them.
    ''' </summary>
    Private lisenceLimitData As DataTable
    Private lisenceStatus As Integer
    Private komonsakistatus As Integer
    Private komonsakiKigen As DateTime
#End Region

    ''' <summary>
    ''' InitializeComponent has to run before any WithEvents control field is touched, because until
    ''' then every one of them is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose (disposing is True) and only if it
        ' was ever created. The base Dispose is then called on every path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field stays Nothing until it is assigned, and Handles clauses bind to whatever
    ''' object the field holds at that moment.
    ''' </summary>
    Friend WithEvents btnKomonsakiInfo As Framework.UI.JalnorexMenuButton                  '顧問先を選択
    Friend WithEvents btnKomonsakiNew As Framework.UI.JalnorexMenuButton                  '新規顧問先を追加
    Friend WithEvents JalnorexPanel1 As Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexPictureBox1 As Framework.UI.JalnorexPictureBox                      'ロゴ
    Friend WithEvents btnKojinShinkoku As Framework.UI.JalnorexMenuButton                  '個人申告
    Friend WithEvents chkAlwaysReplaceForm2 As Framework.UI.JalnorexCheckEditor                '「選択時に開く画面」は常にウィザード画面を選択する
    Friend WithEvents btnTransfer As Framework.UI.JalnorexMenuButton                  '嵐システム間データ連携
    Friend WithEvents btnCmmInfo As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnBackup As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnCmmMobile As Framework.UI.JalnorexMenuButton                 '午後一モバイル

    Friend WithEvents btnCmmSystemSettei As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnCmmMasterSettei As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnCmmDataTsushin As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnHojinShinkoku As Framework.UI.JalnorexMenuButton

    Friend WithEvents gpbLeft As Framework.UI.JalnorexGroupBox                             '左グループボックス
    Friend WithEvents gpbCenter As Framework.UI.JalnorexGroupBox                           '中央グループボックス
    Friend WithEvents gpbRight As Framework.UI.JalnorexGroupBox                            '右グループボックス

    Friend WithEvents btnNenmatsuchosei As Framework.UI.JalnorexMenuButton                 '年末調整

    'QuickHelp
    Friend WithEvents uclBaseQuickHelp As Framework.UI.JalnorexQuickHelp

    Friend WithEvents btnJimushoInfo As Framework.UI.JalnorexMenuButton                    '事務所の情報設定

    Friend WithEvents btnDssEtaxMenu As Framework.UI.JalnorexMenuButton                    'DSSでTaxの申告及び納付
    Friend WithEvents btnCmmSpecialShori As Framework.UI.JalnorexMenuButton '特殊な処理

    ''' <summary>
    ''' Unlike its neighbours, this one is an Infragistics UltraButton, so it exposes that library's
    ''' members and not the Jalnorex menu-button API.
    ''' </summary>
    Friend WithEvents btnKoumokuHelp As Infragistics.Win.Misc.UltraButton

    Friend WithEvents picDorveraTopPage As Framework.UI.JalnorexPictureBox
    Friend WithEvents btnSupplyOrder As Framework.UI.JalnorexButton
    Friend WithEvents JalnorexPictureBox2 As Framework.UI.JalnorexPictureBox
    Friend WithEvents lblSubsystemLimit As Framework.UI.JalnorexLinkLabel
    Friend WithEvents picKaikeiHirobaPage As Framework.UI.JalnorexPictureBox

    Friend WithEvents pnlBackGround As Framework.UI.JalnorexPanel
    Friend WithEvents linBottomBorder As Framework.UI.JalnorexLine
    Friend WithEvents linTopBorder As Framework.UI.JalnorexLine

    ''' <summary>
    ''' A JalnorexWebMenuButton, a separate type from the JalnorexMenuButton fields above.
    ''' </summary>
    Friend WithEvents btnWebMenu As Framework.UI.JalnorexWebMenuButton

    Friend WithEvents picEpapCloud1 As Framework.UI.JalnorexPictureBox

    Friend WithEvents btnCmmMyNumberKanri As Framework.UI.JalnorexMenuButton                '［共］個人番号管理

    ''' <summary>
    ''' Declared WithEvents like the other controls, so it is Nothing until assigned.
    ''' </summary>
    Friend WithEvents lblAutoBackupMyNumberWarning As Framework.UI.JalnorexLabel

End Class
