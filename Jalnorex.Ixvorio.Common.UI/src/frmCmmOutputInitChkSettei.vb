' Lets a user set default output choices: a default output option, whether print items follow a
' per-user setting, DocuWorks use and output flags, and a font-original flag kept in the
' M_ZaiSystemInfo table. On load it registers an exclusion entry keyed on the user. It then fills
' each control from its store (business-logic gateways, the registry under "SystemInfo", or that
' table) and enables or disables groups by installed printer, license and user type. On close it
' writes the choices back to the same stores and releases the exclusion entry. Flags set during
' load decide which saves run on close: m_ExclusionFlg, m_DocuWorksLoaded, and whether
' zaiSystemInfoDs is still set.
Option Explicit On

Imports System.IO

Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

Public Class frmCmmOutputInitChkSettei
    Inherits FormBase

#Region "定数定義"

#End Region

#Region "メンバ変数定義"

    ''' <summary>
    ''' Filled on load, and the same value is passed when the entry is released on close, so its
    ''' ExclusionGuid ties the release to this window's entry.
    ''' </summary>
    Private m_ExclusionParam As Framework.Data.ExclusionResultData.ExclusionParameters
    ''' <summary>
    ''' Becomes True only after UserIDExclusionAdd succeeds; the close handler saves the default
    ''' output option only when it is True.
    ''' </summary>
    Private m_ExclusionFlg As Boolean = False

    'DocuWorks設定を読み込み済みかどうか
    Private m_DocuWorksLoaded As Boolean = False

    'ガイド情報の取得用UserContext
    Private dummyUserContext As Framework.Data.UserContextData

    ''' <summary>
    ''' Copy of the M_ZaiSystemInfo data read on load. It stays non-Nothing only when the
    ''' font-original option is editable, and that is what makes the close handler write it back.
    ''' </summary>
    Private zaiSystemInfoDs As DataSet

#End Region

#Region "プロパティ定義"

#End Region

#Region "イベントハンドラ"

    Private Sub frmCmmOutputInitChkSettei_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any exception below shows a message and closes the form; flags not yet set at that point
        ' keep the close handler from saving the matching settings.
        Try

            If AccessController.Instance.isRemote Then
                gpbDocuWorksKbn.Text = "DocuWorks出力設定（Windowsユーザ単位）"
            End If

            Dim docuworksUtil As New DocuworksUtil
            ' With OrElse, the file check runs only when a DocuWorks kind was found; failing
            ' either test disables the button that launches that same path.
            If docuworksUtil.Shurui = Library.DocuworksUtil.DocuworksShurui.None OrElse _
                    Not System.IO.File.Exists(docuworksUtil.DwdeskExePath) Then
                btnDocuWorksDesk.Enabled = False
            End If
            docuworksUtil = Nothing

            '　ユーザーコンテキスト(表示用)生成
            dummyUserContext = Framework.UI.FormController.Instance.Copy2NewUserContext(Me.UserContext)

            m_ExclusionParam.JimushoID = Me.UserContext.JimushoID
            m_ExclusionParam.UserID = Me.UserContext.User.UserID
            ' A new GUID for each opening gives this window its own exclusion entry.
            m_ExclusionParam.ExclusionGuid = System.Guid.NewGuid.ToString()

            m_ExclusionParam.NaibuID = 0
            m_ExclusionParam.SubSystemID = "Cmm"
            m_ExclusionParam.FromNendo = Nothing
            m_ExclusionParam.ToNendo = Nothing
            m_ExclusionParam.SystemFromNendo = Nothing
            m_ExclusionParam.SystemToNendo = Nothing
            m_ExclusionParam.DetailesFuncID = "UstF"
            '排他制御追加 
            Dim rtn As Boolean = CommonExclusionUtil.UserIDExclusionAdd(Me.UserContext, m_ExclusionParam, "UstF")

            ' On failure the text of message "Exclusion_Err_UserID" is shown and the form closes
            ' with m_ExclusionFlg still False, so the default output option is not saved on close.
            If rtn = False Then
                Dim fwkMessageInfoData As Framework.Data.MessageInfoData = _
                    New Framework.Data.MessageInfoData()
                Dim messageInfo As Framework.UI.ServiceGateway.FwkMessageInfoLogicGW = New Framework.UI.ServiceGateway.FwkMessageInfoLogicGW()
                fwkMessageInfoData = messageInfo.GetMessageInfo(Me.UserContext, "Exclusion_Err_UserID", _
                                                                "", _
                                                                "", _
                                                                "", _
                                                                "", _
                                                                "", _
                                                                "")
                UIUtil.ShowErrorMessage(fwkMessageInfoData.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                CloseMe()
                Exit Sub
            End If
            '排他制御をかけていることを示すフラグをON（排他制御を解除する際に利用します）
            m_ExclusionFlg = True

            Dim guideLogic As Framework.UI.ServiceGateway.FwkFixGuideLogicGW = _
                        New Framework.UI.ServiceGateway.FwkFixGuideLogicGW

            '共通項目を手動で置き換える
            dummyUserContext.SubSystemID = "Cmm"

            ' The guide text is fetched with the dummy context, whose SubSystemID was set to "Cmm"
            ' just before, rather than with Me.UserContext.
            Dim dummyGuideData As Framework.Data.FixGuideData = _
                    guideLogic.GetGuideData(dummyUserContext, Me.FormID)
            Me.lblKoteiGuide.Text = dummyGuideData.GetGuideinfo(Me.FormID)


            Dim logic As New ServiceGateway.CmmUserSetteiBusinessLogicGW

            ' The stored value is used both as the selected value and as the focused index, so it
            ' is expected to be a position in optComp's option list.
            optComp.Value = logic.GetOutputInitChk(Me.UserContext)
            optComp.FocusedIndex = logic.GetOutputInitChk(Me.UserContext)

            Dim docuWin As Boolean = False
            ' An empty registry value falls back to the name "DocuWorks Printer".
            Dim docuWorksPrinterName As String = Library.RegUtil.GetSettingString("DocuWorksPrinterName", "SystemInfo")
            '空欄なら取り合えず標準を目指す
            If docuWorksPrinterName = "" Then
                docuWorksPrinterName = "DocuWorks Printer"
            End If

            'DocuWorks機能を備えたプリンタドライバがインストールされているかチェック
            'インストールされていればDocuWorksの出力設定項目の項目を有効とする
            Dim strPrinters As String
            ' Each installed printer name is compared by exact, case-sensitive equality; the loop
            ' does not stop early, but only whether any name matched matters.
            For Each strPrinters In _
                Printing.PrinterSettings.InstalledPrinters()
                If strPrinters = docuWorksPrinterName Then
                    docuWin = True
                End If
            Next

            ' No matching printer disables both DocuWorks groups with use set to 0. If a printer
            ' matches and DocuWorksUseKbn is "1", use is set to 1 and the checkbox follows
            ' DocuWorksOutputKbn = "1". Any other value sets use to 0 and disables the output
            ' group.
            If docuWin Then
                If Library.RegUtil.GetSettingString("DocuWorksUseKbn", "SystemInfo") = "1" Then
                    optDocuWorks.Value = 1
                    If Library.RegUtil.GetSettingString("DocuWorksOutputKbn", "SystemInfo") = "1" Then
                        chkDocuWorksOutKbn.Checked = True
                    End If
                Else
                    optDocuWorks.Value = 0
                    gpbDocuWorksOutKbn.Enabled = False
                End If
            Else
                optDocuWorks.Value = 0
                gpbDocuWorksKbn.Enabled = False
                gpbDocuWorksOutKbn.Enabled = False

            End If
            ' Set only after the registry was read, so an exception earlier in load keeps the
            ' close handler from overwriting the DocuWorks registry keys.
            m_DocuWorksLoaded = True

            '財務項目取得
            If AccessController.Instance.isZaimu(UserContext) <> Framework.Data.FwkConst.ZaiSystemKbn.ZaiSystemKbnNone Then
                Dim zaiLogic As ServiceGateway.CmmOutputInitChkSetteiBusinessLogicGW = New ServiceGateway.CmmOutputInitChkSetteiBusinessLogicGW
                zaiSystemInfoDs = zaiLogic.GetZaiSystemInfo(UserContext)

                Dim tableColumns As DataColumnCollection = zaiSystemInfoDs.Tables("M_ZaiSystemInfo").Columns
                ' If the column is absent, optZaiOutputOriginalFont keeps its designer value.
                If tableColumns.Contains("ChohyoFontOriginalKbn") Then
                    ' Reads row 0, so the table must hold at least one row; an empty or missing
                    ' cell becomes a string by NStr and, not being "1", selects 0.
                    If NullReplace.NStr(zaiSystemInfoDs.Tables("M_ZaiSystemInfo").Rows(0).Item("ChohyoFontOriginalKbn")).Equals("1") Then
                        optZaiOutputOriginalFont.Value = 1
                    Else
                        optZaiOutputOriginalFont.Value = 0
                    End If
                End If
            End If

            Dim fwkUserInfoLogicGW As New Framework.UI.ServiceGateway.FwkUserInfoLogicGW
            Dim printSettingKbn As String = fwkUserInfoLogicGW.GetPrintItemSettingKbn(UserContext)
            ' Only "1" selects 1; any other returned value, including empty, selects 0.
            If printSettingKbn = "1" Then
                optPrintItemSetting.Value = 1
            Else
                optPrintItemSetting.Value = 0
            End If
            ' For these users the option is forced to 1 and locked, so the close handler saves "1"
            ' for them.
            If UserContext.User.IsKomonsakiUser Then
                '顧問先ユーザーの場合
                optPrintItemSetting.Value = 1
                optPrintItemSetting.Enabled = False
                lblPrintItemJimushoChuki1.Enabled = False
                lblPrintItemJimushoChuki2.Enabled = False
            End If

            Dim zaiOriginalFontFlg As Boolean = True

            ' zaiOriginalFontFlg stays True only when isZaimu is not None, the "Option2" license
            ' reports 1, the user is not a Komonsaki user and the column exists. Every other path
            ' clears zaiSystemInfoDs, which skips the font save on close.
            If AccessController.Instance.isZaimu(UserContext) <> Framework.Data.FwkConst.ZaiSystemKbn.ZaiSystemKbnNone Then
                If AccessController.Instance.GetZaiOptionLicenseInfo(UserContext, "Option2").HasOptionLicense = 1 AndAlso Not UserContext.User.IsKomonsakiUser Then
                    Dim fontColumns As DataColumnCollection = zaiSystemInfoDs.Tables("M_ZaiSystemInfo").Columns
                    If Not fontColumns.Contains("ChohyoFontOriginalKbn") Then
                        zaiOriginalFontFlg = False
                        zaiSystemInfoDs = Nothing
                    End If
                Else
                    zaiOriginalFontFlg = False
                    zaiSystemInfoDs = Nothing
                End If
            Else
                zaiOriginalFontFlg = False
                zaiSystemInfoDs = Nothing

            End If
            gpbZaiOutputOriginalFont.Enabled = zaiOriginalFontFlg
            lblZaiOutputComment.Enabled = zaiOriginalFontFlg

        Catch ex As System.Exception
            UIUtil.ShowErrorMessage("出力方法初期値設定画面の表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            CloseMe()
            Exit Sub
        End Try

    End Sub
    Private Sub frmCmmOutputInitChkSettei_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' The user default output is saved only after the lock taken on load succeeded. The
            ' print-item and font settings below are saved on every close; the DocuWorks settings
            ' only once they were read on load.
            If m_ExclusionFlg Then
                Dim logic As New ServiceGateway.CmmUserSetteiBusinessLogicGW
                ' CInt of a Nothing value yields 0.
                logic.SetOutputInitChk(Me.UserContext, CInt(optComp.Value))
            End If
            If Not optPrintItemSetting.Value Is Nothing Then
                Dim fwkUserInfoLogic As New Framework.UI.ServiceGateway.FwkUserInfoLogicGW
                ' NStr turns the selected value into the "1"/"0" string form that load compares
                ' against.
                fwkUserInfoLogic.SetPrintItemSettingKbn(UserContext, NullReplace.NStr(optPrintItemSetting.Value))
            End If

            If m_DocuWorksLoaded Then
                If chkDocuWorksOutKbn.Checked Then
                    ' The checkbox maps to "1" or "0", the values load tests with = "1".
                    Library.RegUtil.SaveSettingString("DocuWorksOutputKbn", "1", "SystemInfo")
                Else
                    Library.RegUtil.SaveSettingString("DocuWorksOutputKbn", "0", "SystemInfo")
                End If

                If NullReplace.NStr(optDocuWorks.Value) = "1" Then
                    Library.RegUtil.SaveSettingString("DocuWorksUseKbn", "1", "SystemInfo")
                Else
                    Library.RegUtil.SaveSettingString("DocuWorksUseKbn", "0", "SystemInfo")
                End If
            End If

            If Not zaiSystemInfoDs Is Nothing Then

                ' Sets the flag in row 0 of the DataSet read on load, then sends that whole
                ' DataSet back through UpDateChohyoFontOriginalKbn.
                If NullReplace.NStr(optZaiOutputOriginalFont.Value).Equals("1") Then
                    zaiSystemInfoDs.Tables("M_ZaiSystemInfo").Rows(0).Item("ChohyoFontOriginalKbn") = "1"
                Else
                    zaiSystemInfoDs.Tables("M_ZaiSystemInfo").Rows(0).Item("ChohyoFontOriginalKbn") = "0"
                End If

                Dim fwkKind As ServiceGateway.CmmOutputInitChkSetteiBusinessLogicGW = New ServiceGateway.CmmOutputInitChkSetteiBusinessLogicGW
                fwkKind.UpDateChohyoFontOriginalKbn(Me.UserContext, zaiSystemInfoDs)

            End If


            '排他制御解除
            CommonExclusionUtil.ExclusionDelOptFalse(Me.UserContext, m_ExclusionParam)

        Catch ex As System.Exception
            ' An exception in any save above skips the remaining saves and the exclusion release;
            ' the user only sees this message.
            UIUtil.ShowErrorMessage("出力方法初期値設定画面の終了に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try


    End Sub

#Region "F12 終了"
    ''' <summary>
    ''' Closing raises Closed, which performs the saves and the exclusion release.
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        Me.Close()
    End Sub
#End Region

#Region "SF12 終了"
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        ' AllClose on the form controller closes forms beyond this one; this form's Closed handler
        ' still saves when it closes.
        FormController.Instance.AllClose()
    End Sub
#End Region


    Private Sub optDocuWorks_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDocuWorks.ValueChanged
        ' Choosing "0" clears and disables the checkbox, so the close handler then saves
        ' DocuWorksOutputKbn as "0"; any other value re-enables the group.
        If Framework.Library.NullReplace.NStr(optDocuWorks.Value) = "0" Then
            '「DocuWorksを使用しない」を選択時は以下の設定は使用できないよう制御する
            chkDocuWorksOutKbn.Checked = False
            gpbDocuWorksOutKbn.Enabled = False
        Else
            gpbDocuWorksOutKbn.Enabled = True
        End If
    End Sub

    'DocuWorks Desk起動
    Private Sub btnDocuWorksDesk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDocuWorksDesk.Click
        Try
            Dim docuworksUtil As New DocuworksUtil
            ' Starts whatever path DocuworksUtil reports. Errors are written to the log with the
            ' full exception and shown to the user with the message only.
            System.Diagnostics.Process.Start(docuworksUtil.DwdeskExePath)
            docuworksUtil = Nothing
        Catch ex As System.Exception
            Logger.Instance.WriteLine(LogLevel.Err, "DocuWorkDesk起動処理でエラーが発生しました。" & vbNewLine & ex.ToString)
            UIUtil.ShowErrorMessage("DocuWorkDesk起動処理でエラーが発生しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

#End Region

End Class
