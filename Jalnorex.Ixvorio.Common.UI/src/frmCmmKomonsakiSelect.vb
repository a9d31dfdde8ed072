' Builds the client and processing selection dialog: the constructor creates the two selection
' collections, keeps the parent form, marks the form as a modal dialog, switches off a fixed set
' of function keys and sets the F9 caption and header title. Dispose releases the designer
' container before the base form's cleanup. The remaining fields hold the designer controls, the
' dialog's selection state and the grid layout. The grid layout is a block of thirteen subsystem
' columns followed by hidden flag columns, addressed through the column constants and the parallel
' ID arrays.
Option Strict On
Option Explicit On

Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.JalnorexEnums
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports GrapeCity.Win.ElTabelle
Imports System.ComponentModel


Partial Public Class frmCmmKomonsakiSelect
	Inherits Framework.UI.FormBase

	''' <summary>
	''' The two collections and the parent reference are assigned before InitializeComponent, so
	''' they already exist once the designer code builds the controls.
	''' </summary>
	Public Sub New(ByVal ParentBase As Framework.UI.FormBase)

		MyBase.New()

		m_KomonsakiSelectCollection = New Framework.Data.KomonsakiSelectCollection
		m_KomonsakiGroupCollection = New Common.Data.KomonsakiGroupCollection
		m_ParentBase = ParentBase

		InitializeComponent()

		'アクティブフォームを表示するため
		Me.IsModalDialog = True

		' Disables F2 to F7, F11 and SF1 to SF11, so none of those keys can be used from this
		' dialog. F1, F8, F9, F10 and F12 are not touched here and keep whatever state the
		' designer gave them.
		With Me.JalnorexFunctionControl1
			.F11Enabled = False
			' SF1～SF11

			.F2Enabled = False
			'担当変更
			.F3Enabled = False
			'顧問先
			.F4Enabled = False
			'一覧確認
			.F5Enabled = False
			'機能一覧
			.F6Enabled = False
			'顧問先メモ
			.F7Enabled = False
			'表示切替
			.F11Enabled = False
			'本登録

			'全Function
			.SF11Enabled = False
			'並び終了
			.SF1Enabled = False
			'タスク切替
			.SF2Enabled = False
			'上へ
			.SF3Enabled = False
			'右
			.SF4Enabled = False
			'下へ
			.SF5Enabled = False
			'左へ
			.SF6Enabled = False
			'上へ
			.SF7Enabled = False
			'右
			.SF8Enabled = False
			'下へ
			.SF9Enabled = False
			.SF10Enabled = False
			.SF11Enabled = False
			'並び終了

		End With

		' vbCrLf splits the F9 key caption over two lines on the key face.
		JalnorexFunctionControl1.F9KeyText = "顧問先" & vbCrLf & "情報"

		uclBaseHeader.FormTitle = "顧問先・処理選択"

	End Sub

	''' <summary>
	''' Designer components are released only on an explicit Dispose call (disposing True), not from
	''' the finalizer path. The base class always gets the call afterwards.
	''' </summary>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso Not (components Is Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

       'Windows フォーム デザイナで必要
       Private components As IContainer

       Friend WithEvents staKomonSelect As Framework.UI.JalnorexStatusBar
       Friend WithEvents WorkBook1 As GrapeCity.Win.ElTabelle.WorkBook
       Friend WithEvents lblSyorinendo As Framework.UI.JalnorexLabel
       Friend WithEvents JalnorexLabel1 As Framework.UI.JalnorexLabel
       Friend WithEvents uclBaseHeader As Framework.UI.JalnorexHeaderControl
       Friend WithEvents btnMyEntry As Framework.UI.JalnorexButton
       Friend WithEvents cboTanto As Framework.UI.JalnorexComboEditor
       Friend WithEvents cboNendo As Framework.UI.JalnorexComboEditor
       Friend WithEvents optKessan00 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan01 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan02 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan03 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan04 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan05 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan06 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan07 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan08 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan09 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan10 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan11 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optKessan12 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optAkasatana11 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optAkasatana10 As Framework.UI.JalnorexRadioButton
       Friend WithEvents optAkasatana09 As Framework.UI.JalnorexRadioButton

       ''' <summary>
       ''' Dialog options and state; the starting values here apply until other code changes them.
       ''' </summary>
       Private m_BusinessKbn As String = ""
       Private m_HeaderGyomuName As String = ""
       Private m_MultiSelect As Boolean = False
       Private m_KomonsakiSelectCollection As Framework.Data.KomonsakiSelectCollection
       Private m_ParentBase As Framework.UI.FormBase
       Private m_NendoEnabled As Boolean = True
       Private m_IsBack As Boolean = False
       Private m_IsTransfer As Boolean = False
       Private m_CloseMode As Boolean = True

       Private m_KomonsakiGroupCollection As Common.Data.KomonsakiGroupCollection

       Private m_IsKomonsakiInfo As Boolean = True

       Private m_NendoSelect As String = ""

       Private m_IsFukusuJigyoSelect As Boolean = False

       'システム対応案_新 No.27 WEB HELP一覧表示（顧問先選択時）応援ボタンを表示
       Private m_NewestNendo As Boolean = True

       ''' <summary>
       ''' Starts at -1, a value distinct from any non-negative code that may later be stored.
       ''' </summary>
       Private m_MotoShoriKbn As Integer = -1


       Private ActivatedFlg As Boolean = False
       Private HyojiFlg As Integer = 0
       Private blResult As Common.Data.KomonsakiSelectResultData = Nothing
       Private key0num As Integer = 0
       ''' <summary>
       ''' Default text for this key, set before any selection is made.
       ''' </summary>
       Private key1str As String = "すべて"
       Private key2num As Integer = 0
       Private key3num As Integer = 0
       Private key4num As Integer = 0
       Private nendo As Integer = 0
       Private kanendoFlg As Boolean = False
       Private komonIchiranFlg As Boolean = False
       ''' <summary>
       ''' These grid source tables start as Nothing, so code reading them must allow for them being
       ''' unset.
       ''' </summary>
       Private SubSystemNendoValue As DataTable = Nothing
       Private SubSystemNendoBackColor As DataTable = Nothing
       Private SubSystemJyokyoValue As DataTable = Nothing
       Private SubSystemJyokyoBackColor As DataTable = Nothing
       Private komonTable As DataTable
       Private eventStartFlg As Boolean = False
       Private Const KbnONBoolean As Boolean = True
       Private Const KbnONString As String = "1"
       Private Const SubSystemNotUseKigo As String = "－"
       ''' <summary>
       ''' SubSystemHeader00 and SubSystemHeaderIDList are parallel: both have 13 entries, and the
       ''' same index gives the caption and ID of one column.
       ''' </summary>
       Private SubSystemHeader00() As String = {"財務", "減価", "法人", "内訳", "概況", "配当", "個人", "確定", "消費税", "年調", "支払", "給与", "相続贈与"}
       Private SubSystemHeaderIDList() As String = {"Zai", "Gsk", "Hts", "Kus", "Jgs", "Htt", "Koj", "Kkt", "Shz", "Nen", "Hcs", "Nky", "Szk"}
       ''' <summary>
       ''' Holds the same 13 IDs as SubSystemHeaderIDList but in a different order, so an index into
       ''' one array cannot be reused on the other. For example, index 1 is "Gsk" there but "Hts"
       ''' here.
       ''' </summary>
       Private SubSystemIDList() As String = {"Zai", "Hts", "Kus", "Jgs", "Gsk", "Htt", "Hcs", "Nen", "Kkt", "Koj", "Shz", "Nky", "Szk"}        'ネームテーブル
       Private SheetKomonSelectionColor As Color = Color.FromArgb(244, 226, 189)
       ''' <summary>
       ''' Color.Empty means no override, so a normal cell keeps the sheet's own back color. The two
       ''' colors that follow mark the other subsystem statuses.
       ''' </summary>
       Private SheetBackColorSubSystemStatusNormal As Color = Color.Empty
       Private SheetBackColorSubSystemStatusNotNendoMove As Color = Color.FromArgb(255, 240, 240, 194)
       Private SheetBackColorSubSystemStatusCompletion As Color = Color.FromArgb(255, 239, 217, 220)
       ''' <summary>
       ''' Columns 4 through 16 inclusive give 16 - 4 + 1 = 13 subsystem columns, one for each entry
       ''' of the header arrays.
       ''' </summary>
       Private Const SubSystemStartColIndex As Integer = 4
       Private Const SubSystemEndColIndex As Integer = 16
       Private Const SozokuStartDateColIndex As Integer = 17
       ''' <summary>
       ''' Hidden flag columns occupy indexes 18 to 24, and HidenColHojinKojinKbn sits apart at 27.
       ''' Indexes 25 and 26 have no constant here.
       ''' </summary>
       Private Const HidenColFukusyaKbn As Integer = 18
       Private Const HidenColSyuseiKbn As Integer = 19
       Private Const HidenColFukusuJigyoKbn As Integer = 20
       Private Const HidenColParentKbn As Integer = 21
       Private Const HidenColParentNumber As Integer = 22
       Private Const HidenColZennenNaibuID As Integer = 23
       Private Const HidenColGroupNumber As Integer = 24
       Private Const HidenColHojinKojinKbn As Integer = 27
       Private dtUtil As DateUtil = New DateUtil
       Private holderFlg As Boolean = False
       Private m_isKigyoUser As Boolean = False
   End Class
