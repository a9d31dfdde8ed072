' Reacts to clicks in the summary grid and, depending on which radio button is checked, opens a
' form, its help or filling-guide PDF, or a linked local file. In create mode the form name always
' comes from the combo item that the clicked row's column-0 cell points to. Columns 1, 2 and 3
' then lead to SendForm, to the help PDF, or to the filling guide; both PDF paths read the form
' record through the service gateway and finish in SendURL. In the other mode, column 1 routes the
' file by its extension: XML goes to ShowPdfRenkei and XFD goes to GetServerURL. GetServerURL
' reads a form ID from the XML, checks it, and hands a REG_ADDNEW query string to ShowFormRenkei.
Imports System.Web
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>
''' frmCmmTodokedeRenkei
''' </summary>
''' <remarks>
''' </remarks>
Partial Public Class frmCmmTodokedeRenkei
    Inherits Framework.UI.FormBase

    ''' <summary>
    ''' 一覧のクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SummarySheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles SummarySheet.CellNotify

        ' Filled from the row's column-0 combo, whichever column was clicked, so the form named is
        ' the row's chosen form.
        Dim strTodokedeName As String

        ' Only a checked CreateRadioButton selects create mode; every other state falls through to
        ' the Else branch.
        If CreateRadioButton.Checked = True Then 'CreateRadioButton

            ' Create mode writes any exception, such as a missing table row, to the debug trace
            ' only, so the user sees no message.
            Try
                Select Case e.Name
                    ' These events are listed only so that they match a Case and do nothing.
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellTextChanged, GrapeCity.Win.ElTabelle.CellNotifyEvents.CellValueChanged
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.EditingControlKeyDown
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.EditingControlKeyUp
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.EditingControlShowing
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellMouseUp
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellMouseDown
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellKeyDown
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellClick
                        ' Each column test is a separate If, so only the column clicked acts.
                        If e.Position.Column = 1 Then

                            Dim ofpItem1 As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = CType(SummarySheet(0, e.Position.Row).Editor, GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor)
                            Dim ofpSelectedItem1 As New GrapeCity.Win.ElTabelle.Editors.ComboItem
                            ' The cell's value is used as an index into the editor's Items, so it
                            ' must be a whole number within the item list's range.
                            ofpSelectedItem1 = ofpItem1.Items(CInt(SummarySheet(0, e.Position.Row).Value))
                            strTodokedeName = Trim(CStr(ofpSelectedItem1.Description))
                            ' Unlike the XFD branch below, the name here is trimmed before it is
                            ' used.
                            SendForm(strTodokedeName)
                        End If
                        If e.Position.Column = 2 Then

                            Dim ofpItem1 As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = CType(SummarySheet(0, e.Position.Row).Editor, GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor)
                            Dim ofpSelectedItem1 As New GrapeCity.Win.ElTabelle.Editors.ComboItem
                            ofpSelectedItem1 = ofpItem1.Items(CInt(SummarySheet(0, e.Position.Row).Value))
                            strTodokedeName = Trim(CStr(ofpSelectedItem1.Description))
                            Dim todokedeGateway = New ServiceGateway.CmmTodokedeLogicGW
                            Dim datasetBasic As DataSet = New DataSet
                            datasetBasic = todokedeGateway.GetTodokedeFormData(UserContext, strTodokedeName)
                            Dim strFormHelpName As String = Trim(NullReplace.NStr(datasetBasic.Tables("TodokedeFormData").Rows(0).Item("TodokedePDFHelpName")))
                            ' This is an ordinary string comparison: any help name that sorts
                            ' before the fixed pattern counts as missing and shows
                            ' Cmm_Todokede_NoHelp.
                            If strFormHelpName < "00_000_00_00n.pdf" Then
                                Dim result = UIUtil.ShowMessage(UserContext, "Cmm_Todokede_NoHelp", "", "", "", "", "", "")
                            Else
                                ' A flag of exactly "1" chooses the PDF help viewer; any other
                                ' value, including a null turned into a string by NStr, falls back
                                ' to plain form help.
                                If NullReplace.NStr(datasetBasic.Tables("TodokedeFormData").Rows(0).Item("TodokedeShikibetsuFlug")) = "1" Then
                                    SendURL(strFormHelpName, "n")
                                Else
                                    SendURL(strFormHelpName, "")
                                End If
                            End If
                        End If
                        If e.Position.Column = 3 Then

                            Dim ofpItem1 As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = CType(SummarySheet(0, e.Position.Row).Editor, GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor)
                            Dim ofpSelectedItem1 As New GrapeCity.Win.ElTabelle.Editors.ComboItem
                            ofpSelectedItem1 = ofpItem1.Items(CInt(SummarySheet(0, e.Position.Row).Value))
                            strTodokedeName = Trim(CStr(ofpSelectedItem1.Description))
                            Dim todokedeGateway = New ServiceGateway.CmmTodokedeLogicGW
                            Dim datasetBasic As DataSet = New DataSet
                            datasetBasic = todokedeGateway.GetTodokedeFormData(UserContext, strTodokedeName)
                            Dim strFormKisaiName As String = Trim(NullReplace.NStr(datasetBasic.Tables("TodokedeFormData").Rows(0).Item("TodokedeKisaiYoryoName")))
                            ' Same sort-order check as the help column, applied to the
                            ' filling-guide name against its own pattern.
                            If strFormKisaiName < "00_000_00_00k.pdf" Then
                                Dim result = UIUtil.ShowMessage(UserContext, "Cmm_Todokede_NoKisai", "", "", "", "", "", "")
                            Else
                                If NullReplace.NStr(datasetBasic.Tables("TodokedeFormData").Rows(0).Item("TodokedeShikibetsuFlug")) = "1" Then
                                    SendURL(strFormKisaiName, "k")
                                Else
                                    SendURL(strFormKisaiName, "")
                                End If
                            End If

                            ' Leaving here skips the remaining cases and the End If, so nothing
                            ' else runs after a column-3 click.
                            Exit Sub

                        End If
                    ' Double-click on column 0 reads the active cell's combo, taking the first
                    ' item whose text matches exactly.
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellDoubleClick
                        If e.Position.Column = 0 Then

                            Dim ofpItem1a As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = CType(SummarySheet.ActiveCell.Editor, GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor)
                            strTodokedeName = Trim(CStr(ofpItem1a.FindAllStringExact(ofpItem1a.SelectedText)(0).Description))

                        End If
                End Select
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.DEBUG, ex.ToString)
            End Try
        Else 'ChangeRadioButton

            ' In this mode an error is logged and also shown to the user in an error box.
            Try
                Select Case e.Name
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellTextChanged, GrapeCity.Win.ElTabelle.CellNotifyEvents.CellValueChanged
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.EditingControlKeyDown
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.EditingControlKeyUp
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.EditingControlShowing
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellMouseEnter
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellMouseMove
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellMouseUp
                        'DO NOTHING
                    Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellClick
                        If e.Position.Column = 1 Then

                            Dim ofpItem1 As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = CType(SummarySheet(0, e.Position.Row).Editor, GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor)
                            Dim ofpSelectedItem1 As New GrapeCity.Win.ElTabelle.Editors.ComboItem
                            ofpSelectedItem1 = ofpItem1.Items(CInt(SummarySheet(0, e.Position.Row).Value))
                            ' No Trim here, so trailing spaces in the description make the
                            ' extension check below fail.
                            strTodokedeName = CStr(ofpSelectedItem1.Description)
                            ' The last three characters are lowercased, so "XML" and "xml" match
                            ' alike; any other ending does nothing.
                            Select Case Strings.Right(strTodokedeName, 3).ToLower
                                Case "xml"
                                    ShowPdfRenkei(strTodokedeName)
                                Case "xfd"
                                    GetServerURL(strTodokedeName)
                            End Select
                        End If
                End Select
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.DEBUG, ex.ToString)
                UIUtil.ShowErrorMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds the add-new URL for an XFD file: the form ID comes from the first of xftpath,
    ''' copyxftpath or the Resource Location attribute that the XML contains.
    ''' </summary>
    Public Sub GetServerURL(ByVal strFName As String)
        Dim intLen As Integer
        Dim intPos As Integer
        Dim strXftPath As String
        Dim strCopyoXftPath As String
        Dim strFullXftName As String
        Dim strEncodeFullXftName As String
        Dim strOption As String
        Dim objXml As System.Xml.XmlDocument

        '新規の時は、XMLファイルから記入済みのXFTファイル名を取り出し、新規登録モードのURLを作成する。

        Dim strFPath As String
        strFPath = Mid(strFName, 1, InStrRev(strFName, "\"))

        'XMLファイルを読み込む
        objXml = New System.Xml.XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities that the file refers to.
        objXml.XmlResolver = Nothing
        objXml.Load(strFName)

        ' Item(0) is Nothing when the tag is absent, which is what moves the search on to the next
        ' source.
        If objXml.DocumentElement.GetElementsByTagName("xftpath").Item(0) IsNot Nothing Then
            ' 旧XMLの場合
            strXftPath = objXml.DocumentElement.GetElementsByTagName("xftpath").Item(0).InnerText
            strXftPath = Replace(strXftPath, "\", "/")

            strFullXftName = strXftPath
            ' Finds ".xft" case-insensitively; this position becomes the Mid length below.
            intPos = InStr(1, strFullXftName, ".xft", CompareMethod.Text)
            strFullXftName = Replace(strFullXftName, ".xft", "", 1, , CompareMethod.Text)
            ' The last "/" marks the start of the file name; backslashes were already turned into
            ' slashes for this.
            intLen = InStrRev(strFullXftName, "/", , CompareMethod.Text)
            ' For example, "C:/forms/abc.xft" gives intPos 13, stripping gives "C:/forms/abc", the
            ' last slash is at 9, and Mid from 10 returns "abc"; for a path ending in .xft the
            ' length only caps the rest.
            strFullXftName = Mid(strFullXftName, intLen + 1, intPos)
        ElseIf objXml.DocumentElement.GetElementsByTagName("copyxftpath").Item(0) IsNot Nothing Then
            ' 新規-記入済みの場合
            strCopyoXftPath = objXml.DocumentElement.GetElementsByTagName("copyxftpath").Item(0).InnerText
            strCopyoXftPath = Replace(strCopyoXftPath, "\", "/")

            strFullXftName = strCopyoXftPath
            intPos = InStr(1, strFullXftName, ".xft", CompareMethod.Text)
            strFullXftName = Replace(strFullXftName, ".xft", "", 1, , CompareMethod.Text)
            intLen = InStrRev(strFullXftName, "/", , CompareMethod.Text)
            strFullXftName = Mid(strFullXftName, intLen + 1, intPos)
        Else
            ' 新規-記入済みの場合
            strFullXftName = objXml.DocumentElement.GetElementsByTagName("jfxpf:Resource").Item(0).Attributes("Location").InnerText

            Dim chkLen As Integer
            Dim chkStr As String
            chkStr = strFullXftName
            chkLen = Len(strFullXftName)
            ' Only uppercase X is lowered, so the later "x" checks accept either case of that
            ' letter.
            strFullXftName = Replace(strFullXftName, "X", "x")

            ' The length is taken before any trimming; under 12 characters stops with
            ' Cmm_Todokede_Under11.
            If chkLen < 12 Then
                Dim result As DialogResult = UIUtil.ShowMessage(UserContext, "Cmm_Todokede_Under11", "", "", "", "", "", "")
                Exit Sub

            End If
            ' A ".xft" at position 14 or 13 is cut back to the first 12 characters, dropping any
            ' 13th character.
            If Mid(strFullXftName, 14, 4) = ".xft" Then
                strFullXftName = Mid(strFullXftName, 1, 12)
            End If
            If Mid(strFullXftName, 13, 4) = ".xft" Then
                strFullXftName = Mid(strFullXftName, 1, 12)
            End If

            ' Lengths are counted again after trimming; more than 13 characters is rejected.
            chkLen = Len(strFullXftName)
            If chkLen > 13 Then
                Dim result As DialogResult = UIUtil.ShowMessage(UserContext, "Cmm_Todokede_Invalid", "", "", "", "", "", "")
                Exit Sub
            End If
            ' For example, "abcdefghijkl.xft" trims to "abcdefghijkl", ends in "l", and becomes
            ' "abcdefghijklx".
            If Mid(strFullXftName, chkLen, 1) <> "x" Then
                strFullXftName = strFullXftName & "x"
            End If
            ' Only a 13-character ID ending in x passes: 12 characters ending in x gains nothing
            ' here and fails, as does 13 without a trailing x.
            If Mid(strFullXftName, 13, 1) <> "x" Then
                Dim result As DialogResult = UIUtil.ShowMessage(UserContext, "Cmm_Todokede_Invalid", "", "", "", "", "", "")
                Exit Sub
            End If
        End If

        ' The local path and FORM_ID are both fully URL-encoded. Example: "C:\d\a.xml" becomes
        ' "C%3A%5Cd%5Ca.xml". This must stay after Load, which needs the plain path.
        strFName = Uri.EscapeDataString(strFName)

        ' Unlike EscapeDataString above, UrlEncode writes a space as "+".
        strEncodeFullXftName = HttpUtility.UrlEncode(strFullXftName)

        ' URLオプション設定
        strOption = "?REGIST_MODE=REG_ADDNEW&FORM_ID=" & strEncodeFullXftName & "&LOCAL_FILE=" & strFName

        'XMLファイル読込解放
        objXml = Nothing
        ' フォームアップロード（起動）
        '////////////////////////////////////////////////
        ShowFormRenkei(strOption)
        '////////////////////////////////////////////////
    End Sub

    ''' <summary>
    ''' Picks the viewer by flag: "n" gives the PDF help, "k" the PDF filling guide, and an empty
    ''' flag plain form help, all for the current user.
    ''' </summary>
    Private Sub SendURL(ByVal Form_ID As String, ByVal Flg As String)
        Dim yfuDorveraUtil As New DorveraUtil

        ' Any other flag matches no case, and nothing is opened.
        Select Case Flg
            Case "n"
                yfuDorveraUtil.ShowPdfFormHelp(UserContext, UserContext.User.UserID, Form_ID)
            Case "k"
                yfuDorveraUtil.ShowPdfFormKisai(UserContext, UserContext.User.UserID, Form_ID)
            Case ""
                yfuDorveraUtil.ShowFormHelp(UserContext, UserContext.User.UserID, Form_ID)
        End Select
    End Sub


End Class
