' Displays a version list of the installed subsystems, along with the client and server SQL Server
' details and a KinoKyoka license entry point. The Load handler fills the labels, binds the sorted
' SystemInfo table to shtVersion and sets each row's display state. Rows are grouped by
' SubSystemID: child rows (ParentKbn "0") start hidden, and a parent with more than one row in its
' group gets a "+" row header. RowHeaderClick toggles a group, and ChildDisp reads each assembly's
' file version the first time its row is shown. The license dataset fetched during Load is later
' handed to the license dialog by both F9 and the button.
Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data

<ClassVersionAttribute("<10.0.0>")> _
Public Class frmCmmVersionInfo
    Inherits FormBase

    ''' <summary>
    ''' Read from the registry once, when the form is constructed; ChildDisp appends "Application\"
    ''' directly to it, so any separator between the two must already be in the registry value.
    ''' </summary>
    Private folder As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
    ''' <summary>
    ''' Column index compared with the clicked column in shtVersion_CellClick to detect clicks on
    ''' the update-history cell.
    ''' </summary>
    Private m_UpdateHistory As Integer = 6
    ''' <summary>
    ''' Kept after Load so SubSystemCount can count rows per SubSystemID without another service
    ''' call.
    ''' </summary>
    Private ds As System.Data.DataSet
    ''' <summary>
    ''' Filled in Load and passed unchanged to the license dialog, so F9 and the license button both
    ''' show data as of form load.
    ''' </summary>
    Private m_kinoLicenseDs As DataSet


#Region "事前イベント"

    Private Sub frmCmmVersionInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then Return

        Try
            'データベース情報DBに必要情報を取得に行く
            Dim cltSQLGw As New ServiceGateway.CmmSystemVersionInfoLogicGW()

            ' クライアント側のSQL Server情報を取得
            Me.lblClientDatabase.Text = cltSQLGw.GetClientSQLVersionInfo(Me.UserContext)

            Dim LocalType As FwkConst.LocalType

            LocalType = CInt(RegUtil.GetSettingString("LocalType", "SystemInfo"))
            ' Server SQL details are fetched only for the Server and Manager local types; any
            ' other type hides the server label and its two titles instead of leaving them blank.
            If LocalType = FwkConst.LocalType.Server Or LocalType = FwkConst.LocalType.Manager Then
                ' サーバー側のSQL Server情報を取得
                Me.lblDatabase.Text = cltSQLGw.GetSQLVersionInfo(Me.UserContext)
            Else
                Me.lblDatabase.Visible = False
                Me.lblDatabaseTitle.Visible = False
                Me.lblServerDatabaseTitle.Visible = False
            End If

            '再描画を一時的に OFF に設定する
            Me.shtVersion.Redraw = False

            '組織コード以降を非表示にする
            Me.shtVersion.SetColumnWidth(7, 0)
            Me.shtVersion.SetColumnWidth(8, 0)
            Me.shtVersion.SetColumnWidth(9, 0)
            Me.shtVersion.SetColumnWidth(10, 0)
            Me.shtVersion.SetColumnWidth(11, 0)
            Me.shtVersion.SetColumnWidth(12, 0)

            ' Column headers can be resized vertically only, so the zero widths set above cannot
            ' be dragged open again.
            Me.shtVersion.ColumnHeaders.AllowResize = GrapeCity.Win.ElTabelle.DirectionMode.Vertical
            Me.shtVersion.ColumnHeaders.HideSplitLine = GrapeCity.Win.ElTabelle.DirectionMode.Horizontal

            '一覧内容の初期化
            Me.shtVersion.Controller.InitCell()

            Dim ope As New ServiceGateway.CmmSystemVersionInfoLogicGW
            ds = ope.GetSystemVersionInfo2(Me.UserContext)

            Dim dv As System.Data.DataView
            ' The sort orders rows by SortNumber and then ChildSortNumber, which keeps each parent
            ' next to its children.
            dv = ds.Tables("SystemInfo").DefaultView
            dv.Sort = "SortNumber, ChildSortNumber"


            Me.shtVersion.DataSource = dv

            ' 一覧にアクセスタイム、改正日、データ数をRowごとに設定
            Dim I As Integer
            Dim drv As DataRowView
            For I = 0 To Me.shtVersion.MaxMRows - 1

                drv = dv.Item(I)

                ' 終期がある場合、改正日を設定する
                If IsDBNull(drv.Item("Tokigen")) = False Then
                    Dim aToKigen As Date
                    aToKigen = CDate(drv.Item("ToKigen"))
                    Me.shtVersion.Item(I, "ToKigen").Text = Format(aToKigen, "yyyy年MM月dd日")
                Else
                    Me.shtVersion.Item(I, "ToKigen").Text = "-"
                End If

                '更新履歴にfix
                Me.shtVersion.Item(I, "UpdateHistory").Text = "表示"

                'System 更新履歴の存在チェックに反応２６
                If Me.UserContext.User.IsKomonsakiUser = False Then
                    ' Both "0" and a null or empty History disable the button; the cell still
                    ' reads "表示". Users flagged IsKomonsakiUser never get an enabled button.
                    If NStr(drv.Item("History")) = "0" Then
                        Me.shtVersion.Item(I, "UpdateHistory").Enabled = False
                    ElseIf NStr(drv.Item("History")) = "" Then
                        Me.shtVersion.Item(I, "UpdateHistory").Enabled = False
                    Else
                        Me.shtVersion.Item(I, "UpdateHistory").Enabled = True
                    End If
                Else
                    Me.shtVersion.Item(I, "UpdateHistory").Enabled = False
                End If

                '▼親子構造は最初から非表示
                If shtVersion.Item(I, "ParentKbn").Text = "0" Then
                    ' Child rows start hidden, and their button text is cleared so no label
                    ' appears once they are expanded.
                    Me.shtVersion.GetMRow(I).Hidden = True
                    shtVersion.Item(I, "UpdateHistory").Text = ""
                ElseIf SubSystemCount(shtVersion.Item(I, "SubSystemID").Text) Then
                    Me.shtVersion.RowHeaders(I, 0, 0).Caption = "+"
                Else
                    Me.shtVersion.RowHeaders(I, 0, 0).Caption = ""
                End If
                '▲親子構造は最初から非表示

                'DSSユーザー
                If NInt(drv.Item("DssUmuKbn")) = 1 Then
                    Me.shtVersion.Item(I, "DssUmu").Text = "○"
                Else
                    Me.shtVersion.Item(I, "DssUmu").Text = ""
                End If

            Next

            ' ライセンス情報取得
            m_kinoLicenseDs = cltSQLGw.GetKinoKyokaLicenseInfo(Me.UserContext)
            ' F9 and the license button are enabled only when the first license table has at least
            ' one row; otherwise the F9 caption is cleared.
            If Me.m_kinoLicenseDs.Tables(0).Rows.Count > 0 Then
                Me.JalnorexFunctionControl1.F9KeyText = "ﾗｲｾﾝｽ" & ControlChars.CrLf & "情報"
                Me.JalnorexFunctionControl1.F9Enabled = True
                Me.btnKinoKyokaLicense.Enabled = True
            Else
                Me.JalnorexFunctionControl1.F9KeyText = ""
                Me.JalnorexFunctionControl1.F9Enabled = False
                Me.btnKinoKyokaLicense.Enabled = False
            End If

            '再描画を一時的に ON に設定する
            Me.shtVersion.Redraw = True

        Catch ex As Exception
            UIUtil.ShowErrorMessage("バージョン情報画面の表示に失敗しました。" & ControlChars.CrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when table 0 holds more than one row with this SubSystemID. The function
    ''' value is never assigned otherwise, so a single match or no match returns the default False.
    ''' </summary>
    Private Function SubSystemCount(ByVal SubSystemID As String) As Boolean
        If ds.Tables(0).Select("SubSystemID = '" & SubSystemID & "'").Length > 1 Then
            SubSystemCount = True
        End If
    End Function

#End Region

#Region "その他イベント"
    Private Sub shtVersion_RowHeaderClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MClickEventArgs) Handles shtVersion.RowHeaderClick

        ' Rows with an empty caption (children and single-row groups) have no group to toggle.
        If NStr(Me.shtVersion.RowHeaders.Item(e.Position.MRow, 0, 0).Caption) = "" Then
            Return
        End If

        '再描画を一時的に OFF に設定する
        Me.shtVersion.Redraw = False

        Dim WK_Celltext As String
        WK_Celltext = Me.shtVersion.RowHeaders.Item(e.Position.MRow, 0, 0).Caption.ToString
        ' The caption stores the group state: "+" means collapsed and expands on click, "-" means
        ' expanded and collapses on click.
        If WK_Celltext = "+" Then
            Me.shtVersion.RowHeaders(e.Position.MRow, 0, 0).Caption = "-"
            Me.ChildDisp(Me.shtVersion.Item(e.Position.MRow, "SubSystemID").Text)
        ElseIf WK_Celltext = "-" Then
            Me.shtVersion.RowHeaders(e.Position.MRow, 0, 0).Caption = "+"
            Me.ChildHidden(Me.shtVersion.Item(e.Position.MRow, "SubSystemID").Text)
        Else
            'で先頭が+でも-でもない
        End If

        '再描画を一時的に ON に設定する
        Me.shtVersion.Redraw = True
    End Sub

    ''' <summary>
    ''' Shows every row whose SubSystemID matches, including the parent that is already visible, and
    ''' loads file versions lazily so closed groups cost no file access.
    ''' </summary>
    Private Sub ChildDisp(ByVal SubSystemID As String)

        Dim i As Integer = 0
        For i = i To Me.shtVersion.MaxMRows - 1
            If Me.shtVersion.Item(i, "SubSystemID").Text = SubSystemID Then
                Me.shtVersion.GetMRow(i).Hidden = False


                '■2013/06/17追加：project_listのバージョン処理
                If Me.shtVersion.Item(i, "GetFileVersion").Text <> "1" Then
                    Dim fileFullPath As String = folder & _
                        "Application\" & _
                        Me.shtVersion.Item(i, "TargetAssemblyFileName").Text

                    ' A missing or unreadable assembly is only logged; the FileVersion cell keeps
                    ' whatever it held, and the row is still marked as processed below, so the
                    ' read is not retried.
                    Try
                        Dim aFileInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(fileFullPath)

                        Me.shtVersion.Item(i, "FileVersion").Text = aFileInfo.FileVersion
                    Catch exSystem As Exception
                        'アセンブリを展開できない場合（アセンブリが存在しないか壊れている可能性があります。）

                        'ログ出力にとどめ、運用続行
                        Logger.Instance.WriteLine(LogLevel.Error, "アセンブリが存在しないか壊れている可能性があります。[" & fileFullPath & "]")
                    End Try

                    '取得済みをセット
                    Me.shtVersion.Item(i, "GetFileVersion").Text = "1"

                End If

            End If
        Next
    End Sub

    Private Sub ChildHidden(ByVal SubSystemID As String)

        Dim i As Integer = 0
        For i = i To Me.shtVersion.MaxMRows - 1
            ' The ParentKbn "1" row is skipped so the group header stays visible and can be
            ' expanded again.
            If Me.shtVersion.Item(i, "SubSystemID").Text = SubSystemID AndAlso _
               Me.shtVersion.Item(i, "ParentKbn").Text <> "1" Then
                Me.shtVersion.GetMRow(i).Hidden = True
            End If
        Next
    End Sub

    Private Sub shtVersion_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MClickEventArgs) Handles shtVersion.CellClick
        If e.Position.Column <> m_UpdateHistory Then Return

        Dim targetRow As Integer = e.Position.MRow
        If Not Me.shtVersion.Item(targetRow, "UpdateHistory").Enabled Then Return

        Dim dialog As New frmCmmUpdateHistory()
        dialog.SubSystemID = Me.shtVersion.Item(targetRow, "SubSystemID").Text

        ' サブシステム名取得（【表示】ボタンの行から取得する）
        Dim SubSystemName As String = Me.shtVersion.Item(targetRow, "SubSystemName").Text
        ' A name ending in four digits whose value is between 2001 and 2998 has those digits
        ' removed. For example, "Payroll2015" is shown as "Payroll", while names ending in "2000"
        ' or "2999" keep their digits.
        If NInt(Framework.Library.Strings.Right(SubSystemName, 4)) > 2000 And NInt(Framework.Library.Strings.Right(SubSystemName, 4)) < 2999 Then
            dialog.SubSystemName = Mid(SubSystemName, 1, SubSystemName.Length - 4)
        Else
            dialog.SubSystemName = SubSystemName
        End If
        ' The dialog is disposed in Finally, so it is released even if ShowDialog throws.
        Try
            FormController.Instance.ShowDialog(dialog, Me, Nothing)
        Finally
            dialog.Dispose()
        End Try
    End Sub

#End Region


#Region "ボタンアクション"
    ''' <summary>
    ''' Although its name differs, this handler is wired to btnKinoKyokaLicense.Click and shares
    ''' ShowKinoKyokaLicenseInfo with F9.
    ''' </summary>
    Private Sub btnJohmonLoginSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKinoKyokaLicense.Click
        Try
            '機能強化ライセンス情報表示処理
            Call Me.ShowKinoKyokaLicenseInfo()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("機能強化ライセンスボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

#End Region

#Region "ファンクション"

    Private Sub JalnorexFunctionControl1_F9KeyDown() Handles JalnorexFunctionControl1.F9KeyDown
        Try
            '機能強化ライセンス情報表示処理
            Call Me.ShowKinoKyokaLicenseInfo()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("Ｆ９押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        Me.Close()
    End Sub


    ''' <summary>
    ''' The SF12 key event closes all forms through FormController instead of only this one.
    ''' </summary>
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        FormController.Instance.AllClose()
    End Sub


#End Region

#Region "内部メソッド"

    ''' <summary>機能強化ライセンス情報表示処理</summary>
    Private Sub ShowKinoKyokaLicenseInfo()

        ' Depends on m_kinoLicenseDs having been set in Load; the dialog receives that same
        ' dataset object.
        Dim kinoLicenseInfoForm = New frmCmmKinoKyokaLicenseInfo()
        kinoLicenseInfoForm.KinoKyokaLicenseData = Me.m_kinoLicenseDs
        FormController.Instance.ShowDialog(kinoLicenseInfoForm, Me, Nothing)

    End Sub

#End Region


End Class
