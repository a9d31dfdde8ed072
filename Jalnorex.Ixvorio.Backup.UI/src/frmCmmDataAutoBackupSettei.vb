' Holds the state and controls of a settings form for automatic data backup. The form has a
' schedule row for each weekday and one for "every day". Each row has a check editor, a date-time
' editor, a panel, a label and a pair of radio buttons (Yuri and Drv). The form also keeps a data
' object, a DataSet and a logic gateway for the settings table, plus constants that give the
' backup program's executable name and its process name without the ".exe" extension. The
' constructor builds the controls, and Dispose releases the component container before the base
' form.
<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersion("11.1.1")> _
Partial Public Class frmCmmDataAutoBackupSettei
    Inherits Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not on the finalizer path.
        ' components stays Nothing when the form holds no container-tracked component, so the
        ' check avoids a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on both paths and after the container, so the form's own resources
        ' are released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gpbAutoBackup As Framework.UI.JalnorexGroupBox
    ''' <summary>
    ''' chkEveryday and the seven weekday checks pair by name with the txt editors, pnl panels, lbl
    ''' labels and Yuri/Drv radio pairs below. A change to one day's controls usually needs the same
    ''' change for the other seven rows.
    ''' </summary>
    Friend WithEvents chkEveryday As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkSaturday As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkFriday As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkThursday As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkWednesday As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkTuesday As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkMonday As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkSunday As Framework.UI.JalnorexCheckEditor
    Friend WithEvents gpbAutoOff As Framework.UI.JalnorexGroupBox
    Friend WithEvents chkAutoBackup As Framework.UI.JalnorexCheckEditor
    Friend WithEvents gpbRange As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblNendoSelect As Framework.UI.JalnorexLabel
    ''' <summary>
    ''' The header, status bar and function control come from the shared framework UI library and
    ''' are not tied to any single day row.
    ''' </summary>
    Friend WithEvents JalnorexHeaderControl1 As Framework.UI.JalnorexHeaderControl
    Friend WithEvents JalnorexStatusBar1 As Framework.UI.JalnorexStatusBar
    Friend WithEvents chkNormalEnd As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkForcedEnd As Framework.UI.JalnorexCheckEditor
    Friend WithEvents txtEveryday As Framework.UI.JalnorexDateTimeEditor
    Friend WithEvents txtSaturday As Framework.UI.JalnorexDateTimeEditor
    Friend WithEvents txtFriday As Framework.UI.JalnorexDateTimeEditor
    Friend WithEvents txtThursday As Framework.UI.JalnorexDateTimeEditor
    Friend WithEvents txtWednesday As Framework.UI.JalnorexDateTimeEditor
    Friend WithEvents txtTuesday As Framework.UI.JalnorexDateTimeEditor
    Friend WithEvents txtMonday As Framework.UI.JalnorexDateTimeEditor
    Friend WithEvents txtSunday As Framework.UI.JalnorexDateTimeEditor
    Friend WithEvents JalnorexFunctionControl1 As Framework.UI.JalnorexFunctionControl
    Friend WithEvents optNendoSelect As Framework.UI.JalnorexOptionSet
    Friend WithEvents lblDeviceSelect As Framework.UI.JalnorexLabel
    Friend WithEvents lblSun As Framework.UI.JalnorexLabel
    Friend WithEvents lblMon As Framework.UI.JalnorexLabel
    Friend WithEvents lblTue As Framework.UI.JalnorexLabel
    Friend WithEvents lblWed As Framework.UI.JalnorexLabel
    Friend WithEvents lblThu As Framework.UI.JalnorexLabel
    Friend WithEvents lblFri As Framework.UI.JalnorexLabel
    Friend WithEvents lblSat As Framework.UI.JalnorexLabel
    Friend WithEvents lblEvery As Framework.UI.JalnorexLabel
    Friend WithEvents lblYuri As Framework.UI.JalnorexLabel
    Friend WithEvents optMonYuri As Framework.UI.JalnorexRadioButton
    Friend WithEvents optMonDrv As Framework.UI.JalnorexRadioButton
    Friend WithEvents optTueYuri As Framework.UI.JalnorexRadioButton
    Friend WithEvents optTueDrv As Framework.UI.JalnorexRadioButton
    Friend WithEvents optWedYuri As Framework.UI.JalnorexRadioButton
    Friend WithEvents optWedDrv As Framework.UI.JalnorexRadioButton
    Friend WithEvents optThuYuri As Framework.UI.JalnorexRadioButton
    Friend WithEvents optThuDrv As Framework.UI.JalnorexRadioButton
    Friend WithEvents optFriYuri As Framework.UI.JalnorexRadioButton
    Friend WithEvents optFriDrv As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSatYuri As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSatDrv As Framework.UI.JalnorexRadioButton
    Friend WithEvents optEveryYuri As Framework.UI.JalnorexRadioButton
    Friend WithEvents optEveryDrv As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSunYuri As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSunDrv As Framework.UI.JalnorexRadioButton
    Friend WithEvents pnlSun As Framework.UI.JalnorexPanel
    Friend WithEvents pnlTue As Framework.UI.JalnorexPanel
    Friend WithEvents pnlMon As Framework.UI.JalnorexPanel
    Friend WithEvents pnlEvery As Framework.UI.JalnorexPanel
    Friend WithEvents pnlSat As Framework.UI.JalnorexPanel
    Friend WithEvents pnlFri As Framework.UI.JalnorexPanel
    Friend WithEvents pnlThu As Framework.UI.JalnorexPanel
    Friend WithEvents pnlWed As Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexPanel1 As Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexGroupBox1 As Framework.UI.JalnorexGroupBox
    Friend WithEvents JalnorexLabel1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblOazukari As Framework.UI.JalnorexLabel
    Friend WithEvents gpbHiroba As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblHiroba As Framework.UI.JalnorexLabel
    Friend WithEvents chkMyNymber As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkAutoService As Framework.UI.JalnorexCheckEditor

#Region " メンバ変数"
    ''' <summary>
    ''' Public, so code outside the form can read or replace the settings record directly. That
    ''' access is not limited to going through the gateway.
    ''' </summary>
    Public CmmDataAutoBackupSetteiData As Backup.Data.CmmDataAutoBackupSetteiData                          ' 自動ファイルバックアップテーブル
    ''' <summary>
    ''' Created empty with the form. It holds only what is later filled into it.
    ''' </summary>
    Private CmmDataAutoBackupSetteiDS As New DataSet                                                       ' 自動ファイルバックアップテーブルDS
    ''' <summary>
    ''' A new gateway instance is created for each form, so separate forms do not share this field.
    ''' </summary>
    Private CmmDataAutoBackupSetteiLogic As New ServiceGateway.CmmDataAutoBackupSetteiLogicGW                  ' データロジッククラス

    ' --- 自動実行のためのAP起動設定用 ---
    Private AutoBackupExePath As String
    ' 実行AP名

    Private Const AutoBackupExeName As String = "AutoBackupData.exe"
    ' 実行AP名
    Private Const AutoBackupProcName As String = "AutoBackupData"
    ' セットする設定タイプ（システム）
    Private Const SystemPath As String = "SYSTEM"

    ''' <summary>
    ''' One CmmCommon instance is created with the form and kept for its lifetime.
    ''' </summary>
    Private PrvObjCommon As New CmmCommon
    ' 共通クラス

    ' 曜日リスト
    Private DayField() As String
    ''' <summary>
    ''' Declared without a size, this array and OptDrvCtrl stay Nothing until they are assigned.
    ''' Indexing either one before that throws a NullReferenceException.
    ''' </summary>
    Private OptYuriCtrl() As Framework.UI.JalnorexRadioButton
    Private OptDrvCtrl() As Framework.UI.JalnorexRadioButton

    ''' <summary>
    ''' Starts as True when the form is created. No code in this form part changes it.
    ''' </summary>
    Private LoadFlag As Boolean = True

    ' マイナンバーライセンス対応
    Private m_MyNumberPermissionKbn As Framework.Data.FwkConst.LicenceFuncPermissionKbn
#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field is Nothing until
    ''' it does. Any setup added after it can rely on the controls existing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
