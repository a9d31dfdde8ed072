' Declares the state of a menu form built on MenuBase. It holds service gateways and result
' objects that are created with the form, a registry helper, exclusion-control parameters, an
' array of eight three-letter codes, and the WithEvents control fields filled in by the designer.
' The constructor runs InitializeComponent, which sets up those controls. Dispose releases the
' designer's component container before handing control to the base class. Every field here is an
' instance field, so each form instance has its own gateways, holders and flags.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.Utility
Imports Jalnorex.Ixvorio.Framework.Service
Imports Jalnorex.Ixvorio.Common.Service
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Common.Util
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI.Attribute
Imports System.Runtime.Serialization.Formatters.Binary
Imports Jalnorex.Ixvorio.Framework.Library.CSV
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

<ClassVersion("1x.x.0")>
Partial Public Class frmCmmKojinMenu

    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

#Region "定数定義"
    ''' <summary>
    ''' The value holds a {0} placeholder, so it is a format pattern and not a usable file name. It
    ''' must go through String.Format first. For example, formatting it with "X" gives
    ''' "Kkt.BusinessLogicX.dll".
    ''' </summary>
    Private Const kktBlDLLName As String = "Kkt.BusinessLogic{0}.dll"

    '機能ID
    '20130529 Add Start 机上から各ツールへの起動制御実装 アプリケーション管理情報テーブル参照による -----------------------------------------------
    Private Const kktMyNumberCheckClassName As String = "KktMyNumberLogic"
    '20130529 Add End
    ''' <summary>
    ''' 拡張明細画面個別IDで使用します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Const exDetailesFuncID As String = "GmkKM"
#End Region

#Region "フィールド定義"

#Region "改正対応用"

    '20090512 Add Start 全社において2009年度改正への「お知らせ」を表示する機能開発 --------------------------------------------------------------------------
    ''' <summary>
    ''' 完了表示用GW
    ''' </summary>
    ''' <remarks></remarks>
    Private KKbnUpGW As New ServiceGateway.CmmKanryoKbnUpdateLogicGW()

    ''' <summary>
    ''' 完了表示取得データ
    ''' </summary>
    ''' <remarks></remarks>
    Private KanryoHyojiResultData As New Common.Data.KanryoHyojiResultData()

    ''' <summary>
    ''' 完了表示GW
    ''' </summary>
    ''' <remarks></remarks>
    Private KanryoHyojiGW As New ServiceGateway.CmmKanryoHyojiBusinessLogicGW()
    '20090512 Add End

    '2009.09.25 Add Start 全社においてデータ移行時の電子申告「お知らせ」を表示する機能開発-----------------------------------------------
    ''' <summary>
    ''' 事務所情報GW
    ''' </summary>
    ''' <remarks></remarks>
    Private menuJimusyoInfoGW As New CmmMenuJimushoInfoLogicGW()

    ''' <summary>
    ''' 事務所情報データ
    ''' </summary>
    ''' <remarks></remarks>
    Private menuJimusyoResult As New MenuJimushoInfoResultData()
    '2009.09.25 Add End

#End Region

    '2009/08/31 対前同時対応 追加 ここから-----------------------------------------------------------------------------
    ''' <summary>
    ''' 要求元となる自身の顧問先基本テーブル操作GW
    ''' </summary>
    ''' <remarks></remarks>
    Private kUtilGW As New Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW()
    '2009/08/31 対前同時対応 追加 ここまで-----------------------------------------------------------------------------

    ''' <summary>
    ''' Reg読み込みクラスのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private RegUtil As New Framework.Library.RegUtil()

    ''' <summary>
    ''' 在フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private ZaiFlg As Integer = 0
    ''' <summary>
    ''' 給フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private KyuFlg As Integer = 0

    ''' <summary>
    ''' The object is created along with the form, so reading it returns an empty UserContextData
    ''' rather than Nothing until code assigns another one.
    ''' </summary>
    Private InitialUserContext As New Framework.Data.UserContextData

    '----- Add 2012.04.11 REGレジストリパス (Insert) -----START
    ' レジストリパス1
    Dim regPATH1 As String
    ''' <summary>
    ''' A Dim at class level is a Private instance field. Like regPATH1 above, it stays Nothing
    ''' until code assigns it, so any reader must allow for a Nothing value.
    ''' </summary>
    Dim regINST As String

    ''' <summary>
    ''' マスタデータ共通（メニューフォーム）
    ''' </summary>
    ''' <remarks></remarks>
    Private MenuDataHolder As New MenuDataHolder()

    ''' <summary>
    ''' 税理士法データ
    ''' </summary>
    ''' <remarks>20130207-1 Add 個別入力対応</remarks>
    Private ZeirishihoDataHolder As New ZeirishihoDataHolder()

    ''' <summary>
    ''' 起動スプラッシュ
    ''' </summary>
    ''' <remarks></remarks>
    Private frmSplash As frmKaiseiSplash

    ''' <summary>
    ''' 排他処理ユーティリティ
    ''' </summary>
    ''' <remarks></remarks>
    Private exUtil As New ExclusionController()

    ''' <summary>
    ''' 排他管理テーブルパラメータ
    ''' </summary>
    ''' <remarks></remarks>
    Private exPara As New Framework.Data.ExclusionResultData.ExclusionParameters()

    ''' <summary>
    ''' 排他管理取得結果
    ''' </summary>
    ''' <remarks></remarks>
    Private exResult As Boolean = False

    ''' <summary>
    ''' New String(7) sets the upper bound to 7, which makes an eight-element array with indexes 0
    ''' through 7, so "Zai" is at 0 and "Nky" is at 7. The initializer must list exactly eight items
    ''' or the code will not compile. Adding a code therefore means raising the bound as well. Seven
    ''' of these codes match the suffixes of the chk and btn control fields below. "Nky" has no
    ''' control field of that name, and the Kyu controls have no entry here.
    ''' </summary>
    Private SSID() As String = New String(7) {"Zai" _
            , "Gsk" _
            , "Koj" _
            , "Kkt" _
            , "Shz" _
            , "Nen" _
            , "Hcs" _
            , "Nky"}

    ''' <summary>
    ''' The collection is created empty with the form, so it holds no IDs until code fills it.
    ''' </summary>
    Private NaibuIDCollection As New Common.Data.KomonsakiValidNaibuIDCollection()

#End Region

    ''' <summary>
    ''' Per the Windows Forms designer convention, InitializeComponent creates the controls and
    ''' assigns them to the WithEvents fields below. Those fields are Nothing until this call has
    ''' finished.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call and not during finalization. Managed
        ' components are released only in that case. components can be Nothing when the designer
        ' created no container, and the check guards against that.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container releases every component that the designer added to it.
            components.Dispose()
        End If
        ' The base class is disposed whether disposing is True or False, so its own cleanup still
        ' runs.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses can attach event handlers to
    ''' them. Assigning a new control to a field moves its handlers to that control.
    ''' </summary>
    Friend WithEvents pnlBackGround As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents linBottomBorder As Jalnorex.Ixvorio.Framework.UI.JalnorexLine
    Friend WithEvents linTopBorder As Jalnorex.Ixvorio.Framework.UI.JalnorexLine
    Friend WithEvents btnCmmMyNumberKanriJT As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents lblCloudInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    ''' <summary>
    ''' This is the designer's component container. It is not WithEvents, and Dispose above is the
    ''' only shown code that reads it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The chk and btn fields pair up by their three-letter suffixes, such as chkZai with btnZai.
    ''' </summary>
    Friend WithEvents chkZai As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkHcs As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkNen As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents JalnorexQuickHelp1 As Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp
    Friend WithEvents btnZai As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKkt As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKoj As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnGsk As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnShz As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnHcs As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnNen As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnIkkatsuPrint As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnSpecialSyori As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKomonsakiLibrary As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents pnlStripe As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents picEpapLogo As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents picKojin As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents gpbLeft As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents gpbRight As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents chkGsk As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkKoj As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnZeirishiho As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents chkKkt As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkShz As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkKyu As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnKyu As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnDssEtax As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    ''' <summary>
    ''' The two labels differ only by their numeric suffix. The shown code does not use either one.
    ''' </summary>
    Friend WithEvents lblKanryo2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKanryo1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents gpbLeftBottom As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents btnTransfer As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKomonsakiBasicInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    ''' <summary>
    ''' This is the last designer control field. Any new control fields added by the designer must
    ''' also be WithEvents to take part in Handles wiring.
    ''' </summary>
    Friend WithEvents btnZeimuDairi As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton

End Class
