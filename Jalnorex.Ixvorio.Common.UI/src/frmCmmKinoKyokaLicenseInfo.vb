' Shows a dialog that lists feature-enhancement license rows from a DataSet the caller supplies.
' The caller must set KinoKyokaLicenseData before the form loads. Load copies the rows, ordered by
' descending SortNumber, into a fresh table and binds that table to the sheet. The help link opens
' a help file from a folder chosen by a LocalType setting. Both handlers report exceptions through
' UIUtil.ShowErrorMessage and do not rethrow.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Common.Data


<ClassVersionAttribute("10.0.1")> _
Public Class frmCmmKinoKyokaLicenseInfo
    Inherits FormBase

#Region "プロパティ"
    ''' <summary>
    ''' Must contain a table named KinoKyokaLicenseInfoData when Load runs; if it is null or that
    ''' table is missing, the error is caught and shown.
    ''' </summary>
    Private m_KinoKyokaLicenseData As System.Data.DataSet
    ''' <summary>
    ''' 機能強化ライセンス情報
    ''' </summary>
    Public Property KinoKyokaLicenseData() As System.Data.DataSet
        Get
            Return m_KinoKyokaLicenseData
        End Get
        Set(ByVal Value As System.Data.DataSet)
            m_KinoKyokaLicenseData = Value
        End Set
    End Property
#End Region

#Region "イベント"
    ''' <summary>
    ''' Loadイベント。
    ''' </summary>
    Private Sub frmCmmKinoKyokaLicenseInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim KinoKyokaDt As DataTable
            ' Clone copies only the schema, so the new table starts empty with the same columns.
            KinoKyokaDt = KinoKyokaLicenseData.Tables("KinoKyokaLicenseInfoData").Clone

            Dim KinoKyokaList As DataView
            KinoKyokaList = New DataView(KinoKyokaLicenseData.Tables("KinoKyokaLicenseInfoData"))
            ' Importing through the sorted view fixes the row order, so SortNumber values 3, 1, 2
            ' end up as 3, 2, 1.
            KinoKyokaList.Sort = "SortNumber DESC"

            Dim dr As System.Data.DataRowView

            For Each dr In KinoKyokaList
                ' Copies each row into the cloned table and leaves the caller's table unchanged.
                KinoKyokaDt.ImportRow(dr.Row)
            Next

            shtLicenseList.Rows.SetAllRowsHeight(20)
            shtLicenseList.DataShowHeadings = False

            shtLicenseList.DataSource = KinoKyokaDt
            shtLicenseList.MaxColumns = 2

            shtLicenseList.Controller.InitCell()

            Dim int As Integer() = {12}
            shtLicenseList.ShortCuts.Add(Keys.Enter, int)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("機能強化ライセンス画面の表示時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じるボタン押下時の処理
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 画面のヘルプリンクを押下時に実行されます。
    ''' </summary>
    Private Sub llbKyokaLicenseHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbKyokaLicenseHelp.LinkClicked
        Try
            ' LocalType 0 or 4 loads help from the user's ApplicationData folder. Any other value
            ' appends the path to the ePAPFolder setting, which therefore must end with a
            ' backslash.
            If RegUtil.GetSettingString("LocalType", "SystemInfo") = "0" _
                Or RegUtil.GetSettingString("LocalType", "SystemInfo") = "4" Then
                System.Windows.Forms.Help.ShowHelp(Me.llbKyokaLicenseHelp, System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\JalnorexSoftware\ePAP\Temp\Work\Help\CMMLicenseInfo.chm")
            Else
                System.Windows.Forms.Help.ShowHelp(Me.llbKyokaLicenseHelp, RegUtil.GetSettingString("ePAPFolder", "SystemInfo") + "Help\CMMLicenseInfo.chm")
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ヘルプリンク押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

#End Region

End Class
