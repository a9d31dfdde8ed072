' Declares the fields of a transfer wizard form. The fields cover designer controls (header,
' status bar, progress bar, wizard panel and an ElTabelle workbook grid), lookup tables and
' run-state flags. The lookup arrays are grouped per category (Hojin, Kojin, Nencho, Kyuyo,
' SozokuZoyo), and each sub-system ID list lines up by position with its display-name list. The
' constructor builds the controls, and Dispose releases the designer container before handing off
' to the base form.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.DataGrid
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.CommonUI
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.Messages

Partial Public Class frmCmmTransferWizard
    Inherits Framework.UI.FormBase

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents JalnorexStatusBar1 As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents pnlWizard As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents uclBaseHeader As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents JalnorexProgressBar1 As Jalnorex.Ixvorio.Framework.UI.JalnorexProgressBar
    Friend WithEvents lblKomonList As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents dgdKomonInfo As GrapeCity.Win.ElTabelle.WorkBook
    Protected WithEvents pnlBaseFixedArea As Framework.UI.JalnorexPanel
    Protected WithEvents JalnorexGroupBox1 As Framework.UI.JalnorexGroupBox
    Friend WithEvents JalnorexLabel1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblKoteiGuide As Framework.UI.JalnorexLabel
    Friend WithEvents Sheet1 As GrapeCity.Win.ElTabelle.Sheet

    Private ShijiAssemblyName As String = "Common.UI.dll"
    ''' <summary>
    ''' Six names; the five after the first carry the same category words (Hojin, Kojin, Nencho,
    ''' Kyuyo, Szk) used by the check-box and sub-system arrays below.
    ''' </summary>
    Private ShijiControlNames As String() = New String() {"TransferShijiBusinessKbn", "TransferShijiHojin", "TransferShijiKojin", "TransferShijiNencho", "TransferShijiKyuyo", "TransferShijiSzk"}
    ''' <summary>
    ''' Each check-box name is "chk" plus the sub-system ID at the same index. For example, chkGsk
    ''' at index 4 pairs with Gsk and 減価償却 at index 4 of the Hojin ID and name arrays.
    ''' </summary>
    Private ShijiCheckHojin As String() = New String() {"chkZai", "chkHts", "chkKus", "chkJgs", "chkGsk", "chkShz", "chkHtt"}
    Private ShijiCheckKojin As String() = New String() {"chkZai", "chkKkt", "chkKoj", "chkGsk", "chkShz", "chkSzk"}
    Private ShijiCheckNencho As String() = New String() {"chkNen", "chkHcs"}
    ''' <summary>
    ''' Holds two entries, so by position it matches KyuyoDenSetSubSystemID (Nky, Nen) rather than
    ''' the single-entry KyuyoSubSystemID.
    ''' </summary>
    Private ShijiCheckKyuyo As String() = New String() {"chkNky", "chkNen"}
    Private ShijiCheckSozokuZoyo As String() = New String() {"chkSzk"}
    Private ShijiCheckControlName As String = "JalnorexCheckEditor"
    Private GroupBoxControlName As String = "JalnorexGroupBox"


    ''' <summary>
    ''' Button captions: 次へ (Next) and 開始 (Start) are two different forward captions, and 戻る (Back)
    ''' is the backward one.
    ''' </summary>
    Private WizardButtonNext00 As String = "次へ"
    Private WizardButtonNext01 As String = "開始"
    Private WizardButtonBack00 As String = "戻る"

    ''' <summary>
    ''' Names an assembly file, a class and a method as plain strings rather than as compile-time
    ''' references, so a typo here is only noticed at run time.
    ''' </summary>
    Private TransferBusinessLogicAssembly As String = "Framework.UI.ServiceGateway.dll"
    Private TransferBusinessLogicClass As String = "TransferControllLogicGW"
    Private TransferBusinessLogicMethod As String = "ExecTransfer"

    Private HojinSubSystemNames As String() = New String() {"財務会計", "法人税・地方税", "科目内訳書", "概況書", "減価償却", "消費税", "配当等支払調書"}
    Private KojinSubSystemNames As String() = New String() {"財務会計", "確定申告", "個人決算", "減価償却", "消費税", "相続税・贈与税"}
    Private NenchoSubSystemNames As String() = New String() {"年末調整", "支払調書"}
    Private KyuyoSubSystemNames As String() = New String() {"給与計算"}
    ''' <summary>
    ''' Same two sub-systems as KyuyoDenSetSubSystemID, in the same order: 給与計算 pairs with Nky and
    ''' 年末調整 with Nen.
    ''' </summary>
    Private KyuyoDenSetSubSystemNames As String() = New String() {"給与計算", "年末調整"}
    Private SubSystemNameListSozokuZoyo As String() = New String() {"相続税・贈与税"}

    Private HojinSubSystemID As String() = New String() {"Zai", "Hts", "Kus", "Jgs", "Gsk", "Shz", "Htt"}
    Private KojinSubSystemID As String() = New String() {"Zai", "Kkt", "Koj", "Gsk", "Shz", "Szk"}
    Private NenchoSubSystemID As String() = New String() {"Nen", "Hcs"}
    Private KyuyoSubSystemID As String() = New String() {"Nky"}
    Private KyuyoDenSetSubSystemID As String() = New String() {"Nky", "Nen"}
    Private SubSystemIDListSozokuZoyo As String() = New String() {"Szk"}

    Private TonenJigyonendo As String(,)
    Private YokunenJigyonendo As String(,)

    Private m_current As Integer
    Private m_Kbn As String
    Private pollingThread As Threading.Thread
    Private BreakThread As Boolean
    Private TransferSetting As New TransferSettingDataHoloder
    Private ExParam() As ExclusionResultData.ExclusionParameters
    Private sharedParam As Jalnorex.Ixvorio.Framework.Data.ExclusionResultData.ExclusionParameters()

    Private m_CallGyomuShoriMenu As Integer = 0
    Private GyomuShoriMenuKomonsakiSelected As Boolean = False
    Private IsCheckChildCanTransferErr As Boolean = False
    Private IsCheckSubSystemTransferErr As Boolean = False
    Private m_IsKyuyoDenSet As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents controls declared above exist before
    ''' any other code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not from the
        ' finalizer; the base call below runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
