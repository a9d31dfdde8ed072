' Holds the fields, constructor, disposal and control declarations for a menu form built on
' MenuBase. The constructor creates the service gateways, result holders and helper objects, then
' calls InitializeComponent to build the designer controls. Field initializers also create the
' user context, the two data holders and the exclusion controller. Dispose releases the designer
' component container before handing off to the base form.
#Region " Namespace import "

Option Strict On

Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway

#End Region

<ClassVersion("14.0.0")> _
Partial Public Class frmCmmHojinMenu
    Inherits MenuBase

#Region " メンバ変数 "
    Dim KKbnUpGW As CmmKanryoKbnUpdateLogicGW                                       '完了区分更新ロジックUGW
    ''' <summary>
    ''' The field has the same name as its type, which VB allows; the constructor replaces this
    ''' value with a fresh instance.
    ''' </summary>
    Dim KanryoHyojiResultData As KanryoHyojiResultData                              '完了フラグ取得ロジック戻り値 
    Dim KanryoHyojiGW As CmmKanryoHyojiBusinessLogicGW                              '完了フラグデータ取得ロジックUGW

    Private menuJimusyoInfoGW As CmmMenuJimushoInfoLogicGW                          '事務所情報取得ロジックUGW
    Private menuJimusyoResult As MenuJimushoInfoResultData                          '事務所情報取得ロジック戻り値

    Dim kUtilGW As FwkKomonsakiUtilLogicGW

    Dim RegUtil As RegUtil  'レジストリー操作クラス

    Dim ZaiFlg As Integer = 0
    Dim KyuFlg As Integer = 0

    ''' <summary>
    ''' Field initializers like this one run after the base constructor and before the statements in
    ''' New, so this object already exists when New starts.
    ''' </summary>
    Dim InitialUserContext As New UserContextData
    Dim regPATH1 As String
    Dim regINST As String
    Private MenuDataHolder As MenuDataHolder = New MenuDataHolder
    Private ZeirishihoDataHolder As ZeirishihoDataHolder = New ZeirishihoDataHolder

    Private frmSplash As frmKaiseiSplash

    ''' <summary>
    ''' The exclusion controller is created up front, while the parameters stay Nothing and the
    ''' result stays False until other code sets them.
    ''' </summary>
    Dim exUtil As New ExclusionController
    Dim exPara As Framework.Data.ExclusionResultData.ExclusionParameters = Nothing
    Dim exResult As Boolean = False
    ''' <summary>
    ''' This is a fixed function identifier string held as a compile-time constant.
    ''' </summary>
    Private Const exDetailesFuncID As String = "GmkHM"

    ''' <summary>
    ''' Nine of the ten prefixes, all except Nky, match the suffixes of both a menu button and a
    ''' check editor declared below, for example Zai with btnZai and chkZai.
    ''' </summary>
    Private SSID As String() = New String() {"Zai", "Gsk", "Kus", "Jgs", "Htt", "Hts", "Shz", "Nen", "Hcs", "Nky"}

    '名称マスタユースケース内部ID定数
    Dim NaibuIDCollection As KomonsakiValidNaibuIDCollection

#End Region

#Region " Initialize "
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Every gateway and helper field is assigned before InitializeComponent runs, so none of
        ' them is Nothing once the controls exist.
        KKbnUpGW = New CmmKanryoKbnUpdateLogicGW
        KanryoHyojiResultData = New KanryoHyojiResultData
        KanryoHyojiGW = New CmmKanryoHyojiBusinessLogicGW
        menuJimusyoInfoGW = New CmmMenuJimushoInfoLogicGW
        menuJimusyoResult = New MenuJimushoInfoResultData
        kUtilGW = New FwkKomonsakiUtilLogicGW
        RegUtil = New RegUtil
        NaibuIDCollection = New KomonsakiValidNaibuIDCollection

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

    End Sub

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no container. When disposing is False
        ' (the finalizer path), managed objects are left untouched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on every path, so MenuBase can release its own resources whether
        ' or not the container was disposed.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls. The designer assigns
    ''' them inside InitializeComponent.
    ''' </summary>
    Friend WithEvents pnlBackGround As Framework.UI.JalnorexPanel
    Friend WithEvents linTopBorder As Framework.UI.JalnorexLine
    Friend WithEvents linBottomBorder As Framework.UI.JalnorexLine
    Friend WithEvents btnCmmMyNumberKanriJT As Framework.UI.JalnorexMenuButton
    Friend WithEvents lblCloudInfo As Framework.UI.JalnorexLabel
    Friend WithEvents btnZai As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnHts As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKus As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnJgs As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnGsk As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnHtt As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnNen As Framework.UI.JalnorexMenuButton
    Friend WithEvents JalnorexQuickHelp1 As Framework.UI.JalnorexQuickHelp
    Friend WithEvents chkZai As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkNen As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkKus As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkJgs As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkGsk As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkShz As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkHtt As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkHcs As Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnShz As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnHcs As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnIkkatsuPrint As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnSpecialSyori As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKomonsakiLibrary As Framework.UI.JalnorexMenuButton
    Friend WithEvents pnlStripe As Framework.UI.JalnorexPanel
    Friend WithEvents picEpapLogo As Framework.UI.JalnorexPictureBox
    Friend WithEvents picHojin As Framework.UI.JalnorexPictureBox
    Friend WithEvents gpbLeft As Framework.UI.JalnorexGroupBox
    Friend WithEvents gpbRight As Framework.UI.JalnorexGroupBox
    Friend WithEvents btnZeimuDairi As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnZeirishiho As Framework.UI.JalnorexMenuButton
    ''' <summary>
    ''' These types have no Framework.UI prefix but still resolve, through the
    ''' Jalnorex.Ixvorio.Framework.UI import at the top.
    ''' </summary>
    Friend WithEvents chkHts As JalnorexCheckEditor
    Friend WithEvents chkKyu As JalnorexCheckEditor
    Friend WithEvents btnKyu As JalnorexMenuButton
    Friend WithEvents lblKanryo2 As JalnorexLabel
    Friend WithEvents lblKanryo1 As JalnorexLabel
    Friend WithEvents btnDssEtax As JalnorexMenuButton
    Friend WithEvents gpbLeftBottom As JalnorexGroupBox
    Friend WithEvents btnTransfer As JalnorexMenuButton
End Class
