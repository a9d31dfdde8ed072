' Handles the instruction-settings step of the transfer wizard. It loads subsystem panels into
' pnlWizard, keeps the fiscal-year cells of Sheet1 in step with the subsystem check boxes, and
' reads those check boxes back as a string of flag digits. The division code in m_Kbn (or the kbn
' argument) chooses which set of subsystem IDs, names and check-box names applies. The name of the
' panel at m_current chooses which check-box set ShijiNashiCheck and ShijiDataSet read. The F5 and
' F6 handlers open settings dialogs after changing UserContext for a lookup, and restore a copy
' taken beforehand; DataHolder must be a TransferShijiDataHolder, and the length of its
' KomonsakiList decides between the single and multiple layouts.
Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data

Partial Public Class frmCmmTransferWizard
    Inherits FormBase

#Region " 指示設定画面関連編集用変数 "

#End Region

#Region " 指示設定画面関連メソッド "

    ''' -----------------------------------------------------------------------------
    ''' Method Name : m_wizard_CheckChange
    ''' <summary>
    ''' サブシステムにチェックのON/OFFが行われた時のエラー処理
    ''' </summary>
    ''' <param name="subSystemID">サブシステムID</param>
    ''' <param name="isChecked">チェック状態</param>
    ''' -----------------------------------------------------------------------------
    Private Sub m_wizard_CheckChange(ByVal subSystemID As String, ByVal isChecked As Boolean) Handles m_wizard.CheckChange

        ' index is the position of subSystemID in the chosen ID array. If no entry matches, it
        ' keeps the Integer default of 0.
        Dim index As Integer
        ' CType throws InvalidCastException if DataHolder is not a TransferShijiDataHolder.
        Dim exChangType As TransferShijiDataHolder = CType(DataHolder, TransferShijiDataHolder)
        Dim StrSubSystemNameID() As String

        ' The division code picks the ID array whose order matches the sheet layout. For any other
        ' code the handler returns before touching the sheet.
        Select Case m_Kbn
            Case "H"
                StrSubSystemNameID = HojinSubSystemID
            Case "K"
                StrSubSystemNameID = KojinSubSystemID

            Case "N"
                StrSubSystemNameID = NenchoSubSystemID

            Case "Nky"
                StrSubSystemNameID = KyuyoSubSystemID

            Case "S"
                StrSubSystemNameID = SubSystemIDListSozokuZoyo

            Case Else
                Exit Sub

        End Select

        ' This is a linear search that stops at the first match. For example, with IDs
        ' {"A","B","C"} and subSystemID "B", index becomes 1 and that position is updated below.
        For i As Integer = 0 To StrSubSystemNameID.Length - 1
            If StrSubSystemNameID(i) = subSystemID Then
                index = i
                Exit For
            End If
        Next i

        ' Redraw is switched off so the cell updates below are painted once, and it is switched
        ' back on at the end of the method.
        Sheet1.Redraw = False

        ''────────────────────────────────────
        '' 単一画面の場合
        ''────────────────────────────────────
        If exChangType.KomonsakiList.Length = 1 Then
            ' With one client, cell (3, index) holds only the next fiscal year, read from client
            ' row 0 of YokunenJigyonendo, or "－" when the subsystem is unchecked.
            If isChecked = True Then
                ' 事業年度欄に来年度事業年度を表示
                Sheet1(3, index).Text = YokunenJigyonendo(0, index)
            Else
                '* チェックを外した場合は事業年度欄に"－"を設定
                Sheet1(3, index).Text = "－"
            End If

        ''────────────────────────────────────
        '' 複数画面の場合
        ''────────────────────────────────────
        Else

            ' 事業年度欄
            For i As Integer = 0 To exChangType.KomonsakiList.Length - 1

                ' 空の部分が"－"でなければ設定
                If Sheet1(index + 3, i).Text <> "－" Then
                    ' In the multiple layout the first indexer argument is offset by 3 and the
                    ' second is the client index i. Cells already showing "－" are left as they
                    ' are, so clients without an entry stay marked empty.
                    If isChecked = True Then
                        ' Chr(13) & Chr(10) is CRLF, so the cell shows the current fiscal year on
                        ' its first line and the next fiscal year on its second.
                        Sheet1(index + 3, i).Text = TonenJigyonendo(i, index) & Chr(13) & Chr(10) & YokunenJigyonendo(i, index)
                    Else
                        ' Unchecking keeps the current year and replaces only the second line with
                        ' "－".
                        Sheet1(index + 3, i).Text = TonenJigyonendo(i, index) & Chr(13) & Chr(10) & "－"
                    End If
                End If
            Next

        End If

        Sheet1.Redraw = True

    End Sub


    ''' <summary>
    ''' Creates the panel named ShijiControlNames(index) from the assembly whose name has "UI9999"
    ''' replaced by the current subsystem version. It stores the panel in m_wizard, so its
    ''' CheckChange event reaches m_wizard_CheckChange. It then appends the panel to pnlWizard and
    ''' hides it; Add puts it last, so the Count - 1 position is the new panel.
    ''' </summary>
    Private Sub addPanelInstance(ByVal index As Integer)
        '─────────────────────────────────────
        '引継情報設定画面の生成・追加
        '─────────────────────────────────────
        Dim asmName As String = ShijiAssemblyName.Replace("UI9999", UserContext.SubSystemVersion.ToString)

        ' フレームワークパスのみ対象
        m_wizard = DirectCast(InstanceUtil.CreateInstance2(asmName, ShijiControlNames(index), InstanceUtil.PathType.ExecutePath, False, False), CmmTransferShijiBase)
        ' A Nothing result from the factory becomes an exception naming the control, so nothing is
        ' added to the panel in that case.
        If m_wizard Is Nothing Then
            Throw New Pap05InvalidOperationException("インスタンスの生成に失敗しました。(" & ShijiControlNames(index) & ")")
        End If

        ''ウィザードのパネルに追加
        pnlWizard.Controls.Add(m_wizard)


        ''最後に追加されたものを非表示
        pnlWizard.Controls(pnlWizard.Controls.Count - 1).Visible = False
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Method Name : resetSetteiInstance
    ''' <summary>
    ''' 連動選択によりクロスオーバーしたときに、読み込んだインスタンスを取り消し
    ''' <example>
    ''' resetSetteiInstance()
    ''' </example>
    ''' </summary>
    ''' <param name="index">取り消しを開始する位置</param>
    ''' -----------------------------------------------------------------------------
    Private Sub resetSetteiInstance(ByVal index As Integer)
        ' Removes panels from the last one down to index, inclusive. Walking backwards keeps the
        ' remaining positions valid while the collection shrinks. If index is at or beyond Count,
        ' nothing is removed.
        For i As Integer = pnlWizard.Controls.Count - 1 To index Step -1
            pnlWizard.Controls.Remove(pnlWizard.Controls(i))
        Next
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' Method Name : ShijiNashiCheck
    ''' <summary>
    ''' 指示なしをチェックしたサブシステムがある場合に起動
    ''' <example>
    ''' ShijiNashiCheck()
    ''' </example>
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function ShijiNashiCheck() As Boolean
        ' The name of the panel at m_current picks the check-box list: ShijiControlNames(1) to (5)
        ' map to the Hojin, Kojin, Nencho, Kyuyo and SozokuZoyo lists. The method returns True at
        ' the first listed box that is checked. A panel that matches none of these names yields
        ' False.
        If pnlWizard.Controls(m_current).Name = ShijiControlNames(1) Then

            With pnlWizard.Controls(m_current)
                For i As Integer = 0 To ShijiCheckHojin.Length - 1
                    If ShijiNashiCheckSub(pnlWizard.Controls(m_current), ShijiCheckHojin(i)) = True Then
                        Return True
                    End If
                Next
            End With

        ElseIf pnlWizard.Controls(m_current).Name = ShijiControlNames(2) Then

            With pnlWizard.Controls(m_current)
                For i As Integer = 0 To ShijiCheckKojin.Length - 1
                    If ShijiNashiCheckSub(pnlWizard.Controls(m_current), ShijiCheckKojin(i)) = True Then
                        Return True
                    End If
                Next
            End With

        ElseIf pnlWizard.Controls(m_current).Name = ShijiControlNames(3) Then

            With pnlWizard.Controls(m_current)
                For i As Integer = 0 To ShijiCheckNencho.Length - 1
                    If ShijiNashiCheckSub(pnlWizard.Controls(m_current), ShijiCheckNencho(i)) = True Then
                        Return True
                    End If
                Next
            End With

        ElseIf pnlWizard.Controls(m_current).Name = ShijiControlNames(4) Then

            With pnlWizard.Controls(m_current)
                For i As Integer = 0 To ShijiCheckKyuyo.Length - 1
                    If ShijiNashiCheckSub(pnlWizard.Controls(m_current), ShijiCheckKyuyo(i)) = True Then
                        Return True
                    End If
                Next
            End With

        ElseIf pnlWizard.Controls(m_current).Name.Equals(ShijiControlNames(5)) = True Then

            For Each SubSystemName As String In ShijiCheckSozokuZoyo
                If ShijiNashiCheckSub(pnlWizard.Controls(m_current), SubSystemName) = True Then
                    Return True
                End If
            Next

        End If

        Return False

    End Function

    ''' -----------------------------------------------------------------------------
    ''' Method Name : ShijiNashiCheckSub
    ''' <summary>
    ''' ShijiNashiCheckの、チェックサブ処理
    ''' <example>
    ''' ShijiNashiCheckSub(pnlWizard.Controls(m_current), "Hjn")
    ''' </example>
    ''' </summary>
    ''' <param name="ctrl">チェック対象のコントロール</param>
    ''' <param name="ctrlName">サブシステム短縮名（発生時に弾く場合）</param>
    ''' -----------------------------------------------------------------------------
    Private Function ShijiNashiCheckSub(ByVal ctrl As Control, ByVal ctrlName As String) As Boolean

        ' Looks only inside the first child whose type name equals GroupBoxControlName. Within it,
        ' it looks for a control whose type name is ShijiCheckControlName and whose Name is
        ' ctrlName.
        For i As Integer = 0 To ctrl.Controls.Count - 1
            If ctrl.Controls(i).GetType.Name = GroupBoxControlName Then
                With ctrl.Controls(i)
                    For n As Integer = 0 To .Controls.Count - 1
                        If .Controls(n).GetType.Name = ShijiCheckControlName And .Controls(n).Name = ctrlName Then
                            Dim chk As JalnorexCheckEditor = DirectCast(.Controls(n), JalnorexCheckEditor)

                            ' Because the enum name is compared, only the Checked state counts;
                            ' Unchecked and Indeterminate both fall through.
                            If chk.CheckState.ToString = "Checked" Then
                                Return True
                            End If

                        End If
                    Next

                End With

                ' The loop stops after the first group box whether or not a match was found, so
                ' check boxes in later group boxes are not examined here.
                Exit For

            End If
        Next


        Return False

    End Function

    ''' -----------------------------------------------------------------------------
    ''' Method Name : ShijiDataSet
    ''' <summary>
    ''' Ｆ６指示あり（指示あり休止中、または廃止済、何らかチェックされているとき）の時
    ''' 指示データ4桁を押し出す形で制作
    ''' <example>
    ''' ShijiDataSet()
    ''' </example>
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function ShijiDataSet() As String
        ' The result has one digit per check-box name, in the fixed order Hojin, Kojin, Nencho,
        ' Kyuyo, SozokuZoyo. Only the segment of the current panel is read from the screen; every
        ' other segment is padded with "0".
        Dim ShijiData As String = ""
        ' Zero padding for the SozokuZoyo segment, appended by the four other page types.
        Dim ShijiDataSozoku As String = New String(CChar("0"), CInt(ShijiCheckSozokuZoyo.Length))

        ' For example, take 3 Hojin, 2 Kojin, 1 Nencho, 1 Kyuyo and 2 SozokuZoyo names. A Hojin
        ' page with only its second box checked gives "010" + "00" + "0" + "0" + "00" =
        ' "010000000".
        If pnlWizard.Controls(m_current).Name = ShijiControlNames(1) Then  '法人税
            With pnlWizard.Controls(m_current)
                For i As Integer = 0 To ShijiCheckHojin.Length - 1
                    ShijiData &= ShijiDataSetSub(pnlWizard.Controls(m_current), ShijiCheckHojin(i))
                Next
            End With

            For i As Integer = 0 To ShijiCheckKojin.Length - 1
                ShijiData &= "0"
            Next

            For i As Integer = 0 To ShijiCheckNencho.Length - 1
                ShijiData &= "0"
            Next

            For i As Integer = 0 To ShijiCheckKyuyo.Length - 1
                ShijiData &= "0"
            Next

            ShijiData &= ShijiDataSozoku


        ElseIf pnlWizard.Controls(m_current).Name = ShijiControlNames(2) Then  '個人勘定科目内訳書

            For i As Integer = 0 To ShijiCheckHojin.Length - 1
                ShijiData &= "0"
            Next

            With pnlWizard.Controls(m_current)
                For i As Integer = 0 To ShijiCheckKojin.Length - 1
                    ShijiData &= ShijiDataSetSub(pnlWizard.Controls(m_current), ShijiCheckKojin(i))
                Next

            End With

            For i As Integer = 0 To ShijiCheckNencho.Length - 1
                ShijiData &= "0"
            Next

            For i As Integer = 0 To ShijiCheckKyuyo.Length - 1
                ShijiData &= "0"
            Next

            ShijiData &= ShijiDataSozoku

        ElseIf pnlWizard.Controls(m_current).Name = ShijiControlNames(3) Then  '年調

            For i As Integer = 0 To ShijiCheckHojin.Length - 1
                ShijiData &= "0"
            Next

            For i As Integer = 0 To ShijiCheckKojin.Length - 1
                ShijiData &= "0"
            Next

            With pnlWizard.Controls(m_current)
                For i As Integer = 0 To ShijiCheckNencho.Length - 1
                    ShijiData &= ShijiDataSetSub(pnlWizard.Controls(m_current), ShijiCheckNencho(i))
                Next

            End With

            For i As Integer = 0 To ShijiCheckKyuyo.Length - 1
                ShijiData &= "0"
            Next

            ShijiData &= ShijiDataSozoku

        ElseIf pnlWizard.Controls(m_current).Name = ShijiControlNames(4) Then  '給与支払報告書

            For i As Integer = 0 To ShijiCheckHojin.Length - 1
                ShijiData &= "0"
            Next

            For i As Integer = 0 To ShijiCheckKojin.Length - 1
                ShijiData &= "0"
            Next

            For i As Integer = 0 To ShijiCheckNencho.Length - 1
                ShijiData &= "0"
            Next

            With pnlWizard.Controls(m_current)
                For i As Integer = 0 To ShijiCheckKyuyo.Length - 1
                    ShijiData &= ShijiDataSetSub(pnlWizard.Controls(m_current), ShijiCheckKyuyo(i))
                Next

            End With

            ShijiData &= ShijiDataSozoku

        ElseIf ShijiControlNames(5).Equals(pnlWizard.Controls(m_current).Name) = True Then

            '相続税の各ページには対応字持つ部分が無いようす
            Dim pageLen As Integer = ShijiCheckHojin.Length _
                                        + ShijiCheckKojin.Length _
                                        + ShijiCheckNencho.Length _
                                        + ShijiCheckKyuyo.Length

            '相続税は単独なのでまず先に
            ShijiData = New String(CChar("0"), pageLen)

            ' For the SozokuZoyo page, the first four segments are pageLen zeros. The digits read
            ' from the screen therefore land in the last segment, the same positions the other
            ' pages fill with padding.
            For Each subSystemName As String In ShijiCheckSozokuZoyo
                ShijiData &= ShijiDataSetSub(pnlWizard.Controls(m_current), subSystemName)
            Next

        End If

        ' If the panel name matches none of ShijiControlNames(1) to (5), the empty string is
        ' returned.
        Return ShijiData

    End Function


    ''' <summary>
    ''' Appends "1" for each matching check box that is Checked and "0" for a matching box in any
    ''' other state. Unlike ShijiNashiCheckSub, it scans every group box. A name found in two group
    ''' boxes adds two digits, and a name found nowhere adds none; either case changes the length of
    ''' the ShijiDataSet result.
    ''' </summary>
    Private Function ShijiDataSetSub(ByVal ctrl As Control, ByVal ctrlName As String) As String
        Dim str As String = ""

        For i As Integer = 0 To ctrl.Controls.Count - 1
            If ctrl.Controls(i).GetType.Name = GroupBoxControlName Then
                With ctrl.Controls(i)
                    For n As Integer = 0 To .Controls.Count - 1
                        If .Controls(n).GetType.Name = ShijiCheckControlName And .Controls(n).Name = ctrlName Then
                            Dim chk As JalnorexCheckEditor = DirectCast(.Controls(n), JalnorexCheckEditor)

                            If chk.CheckState.ToString = "Checked" Then
                                str &= "1"
                            Else
                                str &= "0"
                            End If
                        End If
                    Next
                End With
            End If
        Next

        Return str

    End Function

#End Region

    ''' -----------------------------------------------------------------------------
    ''' Event Name : JalnorexFunctionControl1_F5KeyDownChild
    ''' <summary>
    ''' Ｆ5キーの処理（個人勘定科目内訳書）
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Sub JalnorexFunctionControl1_F5KeyDownChild()
        ' Runs the same processing as the F5 key handler, for callers outside the key event.
        Call JalnorexFunctionControl1_F5KeyDown()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Event Name : JalnorexFunctionControl1_F5KeyDown
    ''' <summary>
    ''' Ｆ5キーの処理
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Sub JalnorexFunctionControl1_F5KeyDown() Handles JalnorexFunctionControl1.F5KeyDown

        ' form stays Nothing until a dialog is created, so Finally disposes only a form that
        ' exists.
        Dim form As FormBase = Nothing
        Dim result As System.Windows.Forms.DialogResult = DialogResult.Cancel
        Dim savedContext As UserContextData = Nothing        '一旦使うので退避領域

        ' A copy of UserContext is taken first because the steps below change MultiSelect,
        ' SubSystemID and NaibuID on the live context. The copy is put back after the dialog and
        ' again in Finally, so the context is restored even after an exception from a later step.
        Try

            ' 初期処理 -----------------------------------------------------------
            '比較元サブシステム名
            Dim dstsubsystemName As String = "Common3.UI.dll"

            '事業年度次のマスタ参照のため事前にコピー
            savedContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            ' MultiSelect follows the client count: more than one client in KomonsakiList sets it
            ' True, and one or none sets it False.
            Dim Tsho As TransferShijiDataHolder = DirectCast(DataHolder, TransferShijiDataHolder)

            '事業年度複数か単一か判定
            If Tsho.KomonsakiList.Length > 1 Then
                '複数
                Me.UserContext.Komonsaki.MultiSelect = True
            Else
                '単一
                Me.UserContext.Komonsaki.MultiSelect = False
            End If

            ' Only "K", "N" and "H" open a dialog. For any other division code no form is created,
            ' and only the context restore runs.
            If m_Kbn = "K" Then
                '個人勘定科目内訳書
                form = DirectCast(InstanceUtil.CreateInstance2(dstsubsystemName, "frmCmmTransferSetteiKojin", InstanceUtil.PathType.ExecutePath, False, False), FormBase)

                'FTNWD変換の為のデータを取得
                Dim Logic As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW

                ' SubSystemID and NaibuID are saved so they can be set back right after the Kkt
                ' lookup, before the dialog is shown with the original values.
                Dim bufNaibuId As Integer = Me.UserContext.Komonsaki.NaibuID
                Dim bufSubsystemId As String = Me.UserContext.SubSystemID

                'ＦＷサブシステムがなくなるので、データバージョンはKktとする
                Me.UserContext.SubSystemID = "Kkt"

                ' The internal ID of the first client in KomonsakiList is resolved under
                ' SubSystemID "Kkt". The Kkt data version read with that context is then stored in
                ' TransferSetting for the dialog.
                Me.UserContext.Komonsaki.NaibuID = Logic.GetValidNaibuIDUsingTransfer2(Me.UserContext, Tsho.KomonsakiList(0).NaibuID, Nothing, Nothing)
                '事業年度次を引き継ぎ元よりコピー
                Me.TransferSetting.KktDataVersion = Logic.ShoriKbnInfo(Me.UserContext).GetShoriKbnData("Kkt").DataVersion

                Me.UserContext.Komonsaki.NaibuID = bufNaibuId
                Me.UserContext.SubSystemID = bufSubsystemId


                ' 初期設定値コピー
                ' 個人勘定科目内訳書の場合、主キーのコピーは不要のため、初期値コピーを行う
                result = FormController.Instance.ShowDialog(form, DirectCast(Me, FormBase), TransferSetting)

            ElseIf m_Kbn = "N" Then
                '年末調整
                form = DirectCast(InstanceUtil.CreateInstance2("Common.UI.dll", "frmTransferSetteiNencho", InstanceUtil.PathType.ExecutePath, False, False), FormBase)

                ' 初期設定値コピー
                ' 年末調整の場合、主キーのコピーは不要のため、初期値コピーを行う
                result = FormController.Instance.ShowDialog(form, DirectCast(Me, FormBase), TransferSetting)

            ElseIf m_Kbn = "H" Then
                '法人税
                form = DirectCast(InstanceUtil.CreateInstance2(dstsubsystemName, "frmCmmTransferSetteiHojin", InstanceUtil.PathType.ExecutePath, False, False), FormBase)

                ' 初期設定値コピー
                ' 法人税の場合、主キーのコピーは不要のため、初期値コピーを行う
                result = FormController.Instance.ShowDialog(form, DirectCast(Me, FormBase), TransferSetting)

            End If

            '退避と比較
            Me.UserContext = FormController.Instance.Copy2NewUserContext(savedContext)


        Catch ex As Exception
            ' 例外処理 -----------------------------------------------------------
            Logger.Instance.WriteTrace(LogLevel.ERROR1, ex.ToString)
            ' Any failure is logged with the full exception text and reported to the user with its
            ' message; the handler does not rethrow.
            UIUtil.ShowErrorMessage("設定画面の表示に失敗しました。" + ControlChars.CrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)

        Finally
            '退避と比較
            Me.UserContext = FormController.Instance.Copy2NewUserContext(savedContext)
            ' Disposes the dialog form created above, whatever the outcome.
            If form IsNot Nothing Then
                form.Dispose()
            End If
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Event Name : JalnorexFunctionControl1_F6KeyDown
    ''' <summary>
    ''' Ｆ6キーの処理
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Sub JalnorexFunctionControl1_F6KeyDown() Handles JalnorexFunctionControl1.F6KeyDown

        ' 初期処理 -----------------------------------------------------------
        Dim savedContext As UserContextData = Nothing
        ' The copy is taken before Try, so Finally always has a context to restore even if a later
        ' step throws.
        savedContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        Try

            Dim Tsho As TransferShijiDataHolder = DirectCast(DataHolder, TransferShijiDataHolder)

            '事業年度複数か単一か判定
            If 1 < Tsho.KomonsakiList.Length Then
                '複数
                Me.UserContext.Komonsaki.MultiSelect = True
            Else
                '単一
                Me.UserContext.Komonsaki.MultiSelect = False
            End If

            '個人勘定科目内訳書

            'FTNWD変換の為のデータを取得
            Dim Logic As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW

            'ＦＷサブシステムがなくなるので、データバージョンはKktとする
            Me.UserContext.SubSystemID = "Kkt"

            ' The first lookup runs under "Kkt" and fetches that subsystem's data version into
            ' TransferSetting.
            Me.UserContext.Komonsaki.NaibuID = Logic.GetValidNaibuIDUsingTransfer2(Me.UserContext, Tsho.KomonsakiList(0).NaibuID, Nothing, Nothing)
            '事業年度次を引き継ぎ元よりコピー
            Dim KktDataVersion As Integer = Logic.ShoriKbnInfo(Me.UserContext).GetShoriKbnData("Kkt").DataVersion
            Me.TransferSetting.KktDataVersion = KktDataVersion
            ' The context is then switched to "Szk" and the first client's internal ID is resolved
            ' again. These values stay in place while the dialog is open and are undone only by
            ' the restore in Finally.
            Me.UserContext.SubSystemID = "Szk"
            Me.UserContext.Komonsaki.NaibuID = Logic.GetValidNaibuIDUsingTransfer2(Me.UserContext, Tsho.KomonsakiList(0).NaibuID, Nothing, Nothing)

            ' F6 always opens frmCmmTransferSetteiKojin from Common3.UI.dll, whatever m_Kbn holds.
            ' Using disposes the form after the dialog closes, and the dialog result is not used.
            Using form As FormBase = DirectCast(InstanceUtil.CreateInstance2("Common3.UI.dll", "frmCmmTransferSetteiKojin", InstanceUtil.PathType.ExecutePath, False, False), FormBase)

                ' 初期設定値コピー
                Dim result As System.Windows.Forms.DialogResult = FormController.Instance.ShowDialog(form, DirectCast(Me, FormBase), TransferSetting)


            End Using

        Catch ex As Exception
            ' 例外処理 -----------------------------------------------------------
            Logger.Instance.WriteTrace(LogLevel.ERROR1, ex.ToString)
            ' Failures are logged and shown the same way as in the F5 handler.
            UIUtil.ShowErrorMessage("設定画面の表示に失敗しました。" + ControlChars.CrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)

        Finally

            ' Puts back the copy taken before Try, undoing the Kkt and Szk changes to SubSystemID,
            ' NaibuID and MultiSelect.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(savedContext)

        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Method Name : SetKomonInfoData
    ''' <summary>
    ''' 単一・複数をチェック、サブシステム分まわす
    ''' </summary>
    ''' <param name="kbn">分類（引数から取得）</param>
    ''' -----------------------------------------------------------------------------
    Private Sub SetKomonInfoData(ByVal kbn As String)

        ' Clears Sheet1 and refills it for the division code kbn. It passes that division's names,
        ' IDs and check-box names, so the sheet layout matches the ID arrays that
        ' m_wizard_CheckChange searches.
        Dim Tsho As TransferShijiDataHolder = DirectCast(DataHolder, TransferShijiDataHolder)

        ' Clearing first means a second load does not leave cells from an earlier layout.
        Try
            ''複数選択の場合、項目数を合わせる
            Me.Sheet1.Redraw = False

            '再度読み込み時のバグよけ
            ClearSheetData(Me.Sheet1)

            ' 単一・複数選択の場合で処理を変える
            If Tsho.KomonsakiList.Length <> 1 Then

                ' 複数の場合
                Select Case kbn
                    ' When KomonsakiList has no client or more than one, the multiple layout is
                    ' built. An unknown kbn leaves the sheet cleared and unfilled.
                    Case "H" : SetFukusuKomonsakiList(Tsho, HojinSubSystemNames, HojinSubSystemID, ShijiCheckHojin)
                    Case "K" : SetFukusuKomonsakiList(Tsho, KojinSubSystemNames, KojinSubSystemID, ShijiCheckKojin)
                    Case "N" : SetFukusuKomonsakiList(Tsho, NenchoSubSystemNames, NenchoSubSystemID, ShijiCheckNencho)
                    Case "Nky" : SetFukusuKomonsakiList(Tsho, KyuyoSubSystemNames, KyuyoSubSystemID, ShijiCheckKyuyo)
                    Case "S" : SetFukusuKomonsakiList(Tsho, SubSystemNameListSozokuZoyo, SubSystemIDListSozokuZoyo, ShijiCheckSozokuZoyo)
                End Select

            Else
                ' 単一の場合
                Select Case kbn
                    ' The single-client layout also receives kbn itself, along with the same
                    ' arrays as the multiple case.
                    Case "H" : SetTanitsuKomonsakiList(Tsho, kbn, HojinSubSystemNames, HojinSubSystemID, ShijiCheckHojin)
                    Case "K" : SetTanitsuKomonsakiList(Tsho, kbn, KojinSubSystemNames, KojinSubSystemID, ShijiCheckKojin)
                    Case "N" : SetTanitsuKomonsakiList(Tsho, kbn, NenchoSubSystemNames, NenchoSubSystemID, ShijiCheckNencho)
                    Case "Nky" : SetTanitsuKomonsakiList(Tsho, kbn, KyuyoSubSystemNames, KyuyoSubSystemID, ShijiCheckKyuyo)
                    Case "S" : SetTanitsuKomonsakiList(Tsho, kbn, SubSystemNameListSozokuZoyo, SubSystemIDListSozokuZoyo, ShijiCheckSozokuZoyo)
                End Select

            End If
        Finally
            ' Runs even if filling fails: redraw is switched back on, and the client label and
            ' grid are made visible.
            Me.Sheet1.Redraw = True
            '表や項目を再度表示
            Me.lblKomonList.Visible = True
            Me.dgdKomonInfo.Visible = True
        End Try


    End Sub

End Class
