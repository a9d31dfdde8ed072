' Defines a WinForms screen, built on FormBase, that lays out a status bar, a function-key bar, a
' caption label, a spreadsheet grid and a bottom message panel. It also holds the fields used by
' the backup and restore processing: datasets, logic gateways, drive and folder paths, subsystem
' information arrays, flags and a worker thread reference. F12 closes the form, and clicking the
' sheet while item help mode is on shows that cell's help. The error routine sets the run flag and
' puts status 2 on the data holder before closing, so the holder carries that status once the form
' is gone.
Imports System.Runtime.InteropServices
Imports Jalnorex.Ixvorio.Framework.UI
Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Framework.Data
Imports ICSharpCode.SharpZipLib.Zip
Imports System.ServiceProcess
Imports System.Threading
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

''' <summary>
''' クラス名：   表示データ及び処理状況
''' 処理概要：   表示データ及び処理状況画面を表示する
''' 
''' </summary>
''' <remarks></remarks>
<ClassVersionAttribute("11.8.10")> Partial Public Class frmCmmDataListProgress
    Inherits FormBase

    ''' <summary>
    ''' Win32 Sleep blocks the calling thread for the given milliseconds; on the UI thread the form
    ''' cannot repaint or respond while it runs.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)
    '-----------------------------------------------------------------------------'
    '▼画面コントロールされたフィールドの定義					                  '
    '-----------------------------------------------------------------------------'
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These controls are declared WithEvents so the Handles clauses below bind to the instances
    ''' that InitializeComponent assigns.
    ''' </summary>
    Friend WithEvents JalnorexStatusBar1 As JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As JalnorexFunctionControl
    Friend WithEvents lblKomonsakiInfo As JalnorexLabel
    Friend WithEvents dgdDataList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents shtDataList As JalnorexSheet
    Friend WithEvents JalnorexPanel1 As JalnorexPanel
    Friend WithEvents JalnorexGroupBox1 As JalnorexGroupBox
    Friend WithEvents JalnorexLabel1 As JalnorexLabel

    ''' <summary>
    ''' With LPTStr and CharSet.Auto, the root path is passed in the platform's native string
    ''' format, and the Win32 drive type code comes back as an Integer.
    ''' </summary>
    <DllImport("KERNEL32.DLL", EntryPoint:="GetDriveType", CharSet:=CharSet.Auto)> _
    Private Shared Function GetDriveType(<MarshalAs(UnmanagedType.LPTStr)> ByVal DriveName As String) As Integer
    End Function
    '顧問先情報データセット
    Private PrvObjKomonsakiInfoDS As DataSet
    '顧問先情報処理日時データセット
    Private PrvObjKomonsakiShoriDS As DataSet
    '顧問先情報行
    Private PrvObjKomonsakiInfoRow() As DataRow
    ''' <summary>
    ''' Only the gateway fields are created with New when the form is constructed; the matching data
    ''' and row fields start as Nothing.
    ''' </summary>
    Private CmmDataListProgressData As CmmDataListProgressData
    Private CmmDataListProgressLogic As New CmmDataListProgressLogicGW
    Private CmmBackupInfoData As CmmBackupInfoData
    Private CmmBackupInfoRow As DataRow
    Private PrvObjCmmDataComInfoGW As New CmmDataCommunicationsInfoLogicGW
    Private PrvObjCmmDataComInfoData As CmmDataCommunicationsInfoData
    Private PrvObjCmmDataComInfoRow As DataRow
    Private CmmRestoreCsvDataDS As DataSet
    Private MyDataHolder As DataBackupDataHolder
    Private CommonAction As New CommonAction
    Private DateConvert As New DateUtil
    Private PrvIntBKSakiDrvKbn As Integer
    Private PrvStrBKSakiDrvKbnNM As String
    Private BackupDrive As String
    Private PrvStrSaveFolPath As String
    Private PrvStrShoriFolPath As String
    Private DiscernmentID As String
    Private HasDBErr As Integer
    Private m_datacount As Integer
    Private MaxRestoreNaibuID As Integer
    ''' <summary>
    ''' These start as "" and "0" rather than Nothing, so they can be read as strings even if they
    ''' are never assigned.
    ''' </summary>
    Private fileZaiRevision As String = ""
    Private dbZaiRevision As String = ""
    Private subSystemName As String = ""
    Private fileDataVersion As String = "0"
    Private dbDataVersion As String = "0"
    Private ExclusionController As New ExclusionController
    Private ExclusionResult As ExclusionResultData = Nothing
    Private ecparam As ExclusionResultData.ExclusionParameters = Nothing
    Private aryEcparam As ArrayList
    ''' <summary>
    ''' 複数データの引継情報
    ''' </summary>
    ''' <remarks></remarks>
    Const ConstHojinKojinKbn As String = "HojinKojinKbn="               '法人個人区分
    ''' <summary>
    ''' The key keeps its trailing "=" so a value can be appended directly, for example
    ''' "ToJigyoKikan=" &amp; "X" gives "ToJigyoKikan=X".
    ''' </summary>
    Const ConstFromJigyokikan As String = "FromJigyoKikan="
    Const ConstToJigyokikan As String = "ToJigyoKikan="
    'サブシステムインフォメーション、サブシステムインフォメーションのキーワードとシステムＩＤ、内部ＩＤ
    ''' <summary>
    ''' These subsystem keys have no trailing "=", unlike the keys above; SubSystemMark supplies
    ''' it where one is needed.
    ''' </summary>
    Const ConstSubSystemFromJigyokikan As String = "SubSystemFromJigyokikan"
    Const ConstSubSystemToJigyokikan As String = "SubSystemToJigyokikan"

    Const HojinKbn As String = "0"          '法人区分
    Const KojinKbn As String = "1"          '個人区分
    Const SubSystemMark As String = "="     'シンボルマーク"="
    Const Kara As String = "～"          '"～"
    ''' <summary>
    ''' 行列情報
    ''' </summary>
    ''' <remarks></remarks>
    Const SubSystemStartRow As Integer = 7

    ''' <summary>
    ''' コンバートデータレイアウト定義
    ''' </summary>
    ''' <remarks></remarks>
    Const DT As String = "DT"                '文言
    Const CmmDT As String = "CMMDT"          '文言

    ''' <summary>
    ''' フレームワークデータ定義
    ''' </summary>
    ''' <remarks></remarks>
    Private FrmIDPassword As New frmCmmDorveraIDPasswordInput      ' ログインIDパスワード入力画面用

    Private m_endkbn As Integer            ' 終了区分
    ''' <summary>
    ''' PrvSubErrDLP sets this to 1 just before closing the form.
    ''' </summary>
    Private m_runflg As Integer            ' 実行フラグ
    Private m_versionControlRow() As DataRow  ' システムバージョン管理用データ行
    'サブシステム情報格納エリア
    Private PrvStrSaveSubSysInf() As String
    ''' <summary>
    ''' Each array pairs with a counter below that starts at 0; the arrays start as Nothing and must
    ''' be allocated before any element is read or written.
    ''' </summary>
    Private PrvStrSaveNaibuID() As String
    Private PrvStrSaveDataVersion() As String
    Private PrvStrKmnInf() As String = Nothing
    Private PrvIntSubSysInfCnt As Integer = 0
    Private PrvIntNIDCnt As Integer = 0
    Private PrvIntDVCnt As Integer = 0
    Private PrvIntKmnInfCnt As Integer = 0
    Private PrvIntCurrentRow As Integer
    Private PrvIntSubSysStartCol As Integer
    Private PrvIntSubSysMaxCol As Integer
    Private PrvStrReceptionChk As String
    Private PrvObjAllKomonInfDataSet As DataSet
    Private PrvIntErrNum As Integer
    Private PrvStrErrMsg As String
    Private PrvObjCommon As New CmmCommon

    '▼スレッドの定義					                        '
    '-----------------------------------------------------------------------------'
    Private PrvObjThread As System.Threading.Thread = Nothing

    ''' <summary>
    ''' 進捗画面を表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private PrvObjEsmPrgDlog As JalnorexProgressDialog

    '-----------------------------------------------------------------------------'
    '▼バックアップ機能で使用される部品の定義			                      '
    '-----------------------------------------------------------------------------'

    '▼データアクセス
    ''' <summary>
    ''' ４．データアクセス用部品定義
    ''' </summary>
    ''' <remarks></remarks>
    Private InstDBBakResDelGW As New CmmDataBaseBackupRestoreDeleteLogicGW
    Private InstDBBakResDelData As CmmDataBaseBackupRestoreDeleteData

    '医療法人事前処理用テーブルのデータセット
    Private PreKmnShoriDS As DataSet


    '▼内部変数
    Private IsMyNumberDataAri As Boolean = False

    '▼フラグ
    ''' <summary>
    ''' 個人情報保護の点検システムログレコードを登録しているかどうか
    ''' </summary>
    ''' <remarks></remarks>
    Private m_IsPersonalInfoLogRegist As Boolean = False
    ''' <summary>
    ''' フレームワークシステムバージョン管理機能データ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_VersionSystemData As FwkVersionSystemData

    Private ErrSubSysID As String

    '顧問先情報（基本）
    Private KJDS As DataSet
    '顧問先情報（法人）
    Private HJDS As DataSet
    '顧問先情報（部門）
    Private BMDS As DataSet

    ''' <summary>
    ''' The controls exist only after InitializeComponent runs, so no control may be touched before
    ''' this call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' InitializeComponent never assigns components, so this guard is what skips it; it is
        ' disposed only on an explicit Dispose, not from the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmDataListProgress))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.JalnorexStatusBar1 = New JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New JalnorexFunctionControl
        Me.lblKomonsakiInfo = New JalnorexLabel
        Me.dgdDataList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtDataList = New JalnorexSheet
        Me.JalnorexPanel1 = New JalnorexPanel
        Me.JalnorexGroupBox1 = New JalnorexGroupBox
        Me.JalnorexLabel1 = New JalnorexLabel
        Me.dgdDataList.SuspendLayout()
        CType(Me.shtDataList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 667)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 22)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 141
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 629)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 142
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'lblKomonsakiInfo
        '
        Me.lblKomonsakiInfo.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lblKomonsakiInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKomonsakiInfo.Location = New System.Drawing.Point(105, 19)
        Me.lblKomonsakiInfo.Name = "lblKomonsakiInfo"
        Me.lblKomonsakiInfo.Size = New System.Drawing.Size(88, 16)
        Me.lblKomonsakiInfo.TabIndex = 146
        Me.lblKomonsakiInfo.Text = "顧問先情報"
        '
        'dgdDataList
        '
        Me.dgdDataList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdDataList.Controls.Add(Me.shtDataList)
        Me.dgdDataList.KeepHighlighted = False
        Me.dgdDataList.Location = New System.Drawing.Point(105, 45)
        Me.dgdDataList.Name = "dgdDataList"
        Me.dgdDataList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgdDataList.ShowTabs = False
        Me.dgdDataList.Size = New System.Drawing.Size(811, 496)
        Me.dgdDataList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdDataList.TabIndex = 143
        Me.dgdDataList.TabStyle = CType(4, GrapeCity.Win.ElTabelle.TabStyle)
        '
        'shtDataList
        '
        Me.shtDataList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtDataList.Data = CType(resources.GetObject("shtDataList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtDataList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtDataList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtDataList.Location = New System.Drawing.Point(2, 2)
        Me.shtDataList.Name = "shtDataList"
        Me.shtDataList.Size = New System.Drawing.Size(790, 492)
        Me.shtDataList.TabIndex = 1
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexGroupBox1)
        Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 549)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexPanel1.TabIndex = 147
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.ContentPadding.Bottom = 3
        Me.JalnorexGroupBox1.ContentPadding.Left = 3
        Me.JalnorexGroupBox1.ContentPadding.Right = 3
        Me.JalnorexGroupBox1.ContentPadding.Top = 3
        Me.JalnorexGroupBox1.Controls.Add(Me.JalnorexLabel1)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexGroupBox1.TabIndex = 0
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JalnorexLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.JalnorexLabel1.Location = New System.Drawing.Point(6, 6)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(1004, 68)
        Me.JalnorexLabel1.TabIndex = 0
        '
        'frmCmmDataListProgress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 689)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.lblKomonsakiInfo)
        Me.Controls.Add(Me.dgdDataList)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmCmmDataListProgress"
        Me.Text = "データの一覧・進捗"
        Me.dgdDataList.ResumeLayout(False)
        CType(Me.shtDataList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Close raises the form's closing events, which is the same path the error routine ends with.
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        Me.Close()
    End Sub

    Private Sub shtDataList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shtDataList.Click
        ' In item help mode, the click shows help for the sheet's cell instead of acting on the
        ' data; outside that mode, the click does nothing.
        If HelpController.Instance.IsItemHelp Then
            '項目クリック指定
            shtDataList.Controller.ShowCellHelp("shtDataList")
            Exit Sub
        End If
        '項目クリックヘルプモードでない状態の場合
        Exit Sub
    End Sub

    ''' <summary>
    ''' エラー発生時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrvSubErrDLP()
        ' MyDataHolder must already be set when this routine runs; if it is Nothing, the status
        ' assignment throws before Close is reached.
        m_runflg = 1                                                        '実行フラグONセット
        'データの一覧・進捗画面　セットステータス

        MyDataHolder.Status = 2

        ' The status is set before Close, so it is already 2 by the time the closing events fire.
        Me.Close()
    End Sub

End Class
