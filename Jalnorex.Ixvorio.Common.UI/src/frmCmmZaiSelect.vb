Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

''' <summary>
''' Dialog that lists the clients read from a fixed-layout control file, preselects the one stored
''' for the current user, and on close saves the chosen client through CmmZaiSelectBusinessLogicGW
''' and sets DialogResult to OK, or sets it to Cancel when nothing is chosen.
''' </summary>
Public Class frmCmmZaiSelect

#Region "変数宣言"
    '選択した顧問先情報
    Private m_KomonsakiID As String = Nothing
    ''' <summary>
    ''' Set together with m_KomonsakiID and m_PapwinUnit by inputToSelectKomonsaki and the cell
    ''' click handlers, so all three always describe the same sheet row.
    ''' </summary>
    Private m_KomonsakiName As String = Nothing
    Private m_PapwinUnit As String = Nothing
#End Region

    ''' <summary>
    ''' The constructor fixes which function keys are live: every shifted key and most F keys are
    ''' disabled, leaving only F1 (help), F10 (start) and F12 (close).
    ''' </summary>
    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        shtPapKomonList.ViewMode = GrapeCity.Win.ElTabelle.ViewMode.Print

        ' ファンクションキー制御
        Me.uclBaseFunction.SF1Enabled = False
        Me.uclBaseFunction.SF2Enabled = False
        Me.uclBaseFunction.SF3Enabled = False
        Me.uclBaseFunction.SF4Enabled = False
        Me.uclBaseFunction.SF5Enabled = False
        Me.uclBaseFunction.SF6Enabled = False
        Me.uclBaseFunction.SF7Enabled = False
        Me.uclBaseFunction.SF8Enabled = False
        Me.uclBaseFunction.SF9Enabled = False
        Me.uclBaseFunction.SF10Enabled = False
        Me.uclBaseFunction.SF11Enabled = False
        Me.uclBaseFunction.SF12Enabled = False

        ' Only F1, F10 and F12 stay enabled, and each gets a caption; the handlers below cover F10
        ' and F12.
        Me.uclBaseFunction.F1Enabled = True
        Me.uclBaseFunction.F1KeyText = "ヘルプ"
        Me.uclBaseFunction.F2Enabled = False '検索
        Me.uclBaseFunction.F3Enabled = False '候補表示
        Me.uclBaseFunction.F4Enabled = False '伝票チェック
        Me.uclBaseFunction.F5Enabled = False '新規
        Me.uclBaseFunction.F6Enabled = False 'コピー
        Me.uclBaseFunction.F7Enabled = False '取消
        Me.uclBaseFunction.F8Enabled = False '行戻し
        Me.uclBaseFunction.F9Enabled = False '行挿入
        Me.uclBaseFunction.F10Enabled = True '開始
        Me.uclBaseFunction.F10KeyText = "開始"
        Me.uclBaseFunction.F11Enabled = False '行削除
        Me.uclBaseFunction.F12Enabled = True '終了
        Me.uclBaseFunction.F12KeyText = "閉じる"

    End Sub

#Region " プロパティ値 "

    Public ReadOnly Property KomonsakiID() As String
        Get
            Return m_KomonsakiID
        End Get
    End Property

    Public ReadOnly Property KomonsakiName() As String
        Get
            Return m_KomonsakiName
        End Get
    End Property

    Public ReadOnly Property PapwinUnit() As String
        Get
            Return m_PapwinUnit
        End Get
    End Property

#End Region

#Region " Form系イベント処理 "

    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmZaiSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Used only to fetch the "not installed" message text shown when the installation folder
        ' or its ini file cannot be found.
        Dim dataMessageInfo As New Framework.Data.MessageInfoData '（エラー）エラーメッセージ情報用データクラス
        Dim gateMessageInfo As New FwkMessageInfoLogicGW 'ビジネスロジックへのゲートウェイクラス(エラー）エラーメッセージ情報取得ファンクション用

        Dim JalnorexFold As String
        Dim PapwinDatFold As String
        Try

            'e-PAP接続情報がない場合は終了
            If (UserContext.Komonsaki.NaibuID = 0) Then 'ログイン時にNaibuIDがrequired状態プロパティ未設定のため0となる場合もEPAP用の顧問先未選択も0
                ' With no linked client there is nothing to look up, so the sheet is emptied and
                ' the rest of the load is skipped; the form stays open.
                UIUtil.ShowErrorMessage("PAPWin財務顧問先選択画面の呼び出しエラー(NaibuID=0)。e-PAP顧問先が選択されていません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                shtPapKomonList.MaxRows = 0  'シートを空にする
                Exit Sub
            End If

            ' Removes Return and Shift+Return from the text box's shortcut list, so that Enter
            ' reaches txtKomonsakiSelect_KeyDown.
            txtKomonsakiSelect.Shortcuts.Remove(Keys.Return)
            txtKomonsakiSelect.Shortcuts.Remove(Keys.Return Or Keys.Shift)

            'ZAI用の顧問先選択リスト一覧を作成
            Dim CmmZaiSelectBLGW As New CmmZaiSelectBusinessLogicGW
            ' Fetches the client previously stored for this user; its table's row count decides
            ' below whether the first sheet row or the stored client is preselected.
            Dim rstData As Common.Data.ZaiSelectResultData = CmmZaiSelectBLGW.GetZaiSelectData(Me.UserContext)

            'Essam情報（パスとデータ）を取得
            JalnorexFold = JalnorexFolder()
            ' An empty result means neither the ini file nor the folder setting was found (see
            ' JalnorexFolder), so the dialog is cancelled before any file is read.
            If JalnorexFold = "" Then
                '「JalnorexSoftキーが作成されていません」表示
                dataMessageInfo = gateMessageInfo.GetMessageInfo(Me.UserContext, "Koj_Err_PAPWinInstall", "", "", "", "", "", "")
                UIUtil.ShowErrorMessage(dataMessageInfo.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
            'PAPWin顧問パスと顧問1から一覧表示までを行う
            PapwinDatFold = JalnorexFold + "\DATA\ZAI\D0\HDCTL-F"
            ' The arguments describe the record layout of the list file: 128-character records, a
            ' 3-character client number at position 2, a 40-character name after it, a device
            ' block at 45, and unit key "01", so only records whose unit code is "01" are listed.
            KomonListDisplay(PapwinDatFold, 128, 2, 40, 45, ChrW(&HF8F3) & ChrW(&HF8F3), "ZAI", 63, "01")

            'テーブルから該当レコードを検索して一覧の行番号を取得（再表示させる）
            If rstData.ZaiSelectData.Tables("ZaiSelectData").Rows.Count = 0 Then
                '見つかっていない場合には「一覧の１行目」から選択する
                If shtPapKomonList.Rows.Count > 0 Then
                    '先頭の契約番号を選択状態にしておく
                    inputToSelectKomonsaki(Format(CInt(shtPapKomonList(0, 0).Text), "000"))
                    txtKomonsakiSelect.Text = shtPapKomonList(0, 0).Text
                Else
                    '該当レコード無し
                    If Dir(JalnorexFold, vbDirectory) <> "" Then
                        uclBaseFunction.F10Enabled = False
                    Else
                        '「JalnorexSoftキーが作成されていません」表示
                        dataMessageInfo = gateMessageInfo.GetMessageInfo(Me.UserContext, "Koj_Err_PAPWinInstall", "", "", "", "", "", "")
                        UIUtil.ShowErrorMessage(dataMessageInfo.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                        Me.DialogResult = DialogResult.Cancel
                        Me.Close()
                        Exit Sub
                    End If
                End If
                ' Ends the load here because there is no stored client to search for.
                Exit Sub
            End If

            'テーブルから該当レコードが見つかっている場合の処理
            Dim rowNo As Integer
            ' Walks the sheet rows and compares each row's numeric column 0 with PapwinID from the
            ' first result row; the first match is selected and the search stops.
            For rowNo = 0 To shtPapKomonList.MaxRows - 1
                Dim row As DataRow = rstData.ZaiSelectData.Tables("ZaiSelectData").Rows(0)
                If NullReplace.NInt(row.Item("PapwinID")) = CInt(Val(shtPapKomonList(0, rowNo).Text)) Then
                    '処理開始時に顧問先を自動選択（該当する顧問先が見つかったため）
                    inputToSelectKomonsaki(Format(CInt(shtPapKomonList(0, rowNo).Text), "000"))
                    txtKomonsakiSelect.Text = shtPapKomonList(0, rowNo).Text
                    Exit For '１件発見でループを抜ける
                End If
                row = Nothing
            Next

        Catch ex As Exception
            ' Any other failure is only reported; the form stays open with whatever the sheet
            ' already holds.
            UIUtil.ShowErrorMessage("PAPWin財務顧問先選択画面が表示できません。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

#End Region

#Region " イベント処理 "

    ''' <summary>
    ''' Closing with the current selection; frmCmmZaiSelect_Closing decides whether it is saved and
    ''' what DialogResult becomes.
    ''' </summary>
    Private Sub uclBaseFunction_F10KeyDown() Handles uclBaseFunction.F10KeyDown
        Me.Close()

    End Sub
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        ' Clearing the ID makes frmCmmZaiSelect_Closing treat the close as a cancel, even if a row
        ' was selected.
        m_KomonsakiID = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every close path (F10, F12, Enter, double-click) ends here: an empty text box or a Nothing
    ''' ID gives Cancel, otherwise the selection is saved and OK is returned.
    ''' </summary>
    Private Sub frmCmmZaiSelect_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If (txtKomonsakiSelect.Text Is Nothing OrElse txtKomonsakiSelect.Text = "") Or KomonsakiID Is Nothing Then
            DialogResult = DialogResult.Cancel
        Else
            '選択したPAPWin顧問情報（クルーなど）をe-PAPに登録する
            'ZAI用の顧問先を選択する作成
            Dim CmmZaiSelectBLGW As New CmmZaiSelectBusinessLogicGW
            ' The ID string is converted with Val, e.g. "12" becomes 12, and sent together with
            ' the unit and name read from the sheet.
            Call CmmZaiSelectBLGW.UpdateZaiSelectData(Me.UserContext, CInt(Val(KomonsakiID)), PapwinUnit, KomonsakiName)
            DialogResult = DialogResult.OK
        End If
    End Sub

    '指定された数字の顧問を検索してメンバ変数にセットする。
    Private Sub txtKomonsakiSelect_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKomonsakiSelect.KeyDown
        ' Only Enter triggers a lookup; other keys just edit the text.
        If e.KeyCode <> System.Windows.Forms.Keys.Enter Then
            Exit Sub
        End If

        If txtKomonsakiSelect.Text.Length = 0 Then
            Exit Sub
        End If
        Dim komonsakiCode As Integer
        Try
            ' Non-numeric or out-of-range input is ignored without a message.
            komonsakiCode = CInt(txtKomonsakiSelect.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            Exit Sub
        End Try
        ' Zero is never a valid client number, so "0" or "000" is ignored rather than searched
        ' for.
        If Format(komonsakiCode, "000") = "000" Then
            Exit Sub
        End If

        ' For a number that exists, the row is selected and the form closes, so Closing saves it;
        ' otherwise a warning is shown and the form stays open.
        If inputToSelectKomonsaki(Format(komonsakiCode, "000")) = False Then
            UIUtil.ShowWarningMessage("入力された番号に該当する顧問先は存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
            Exit Sub
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Finds the first sheet row whose column 0 text equals the zero-padded code, activates it and
    ''' copies its ID, name and unit into the fields; it returns False and leaves the fields
    ''' untouched when no row matches.
    ''' </summary>
    Private Function inputToSelectKomonsaki(ByVal komonsaki As String) As Boolean
        Dim TRow As Integer
        For TRow = 0 To shtPapKomonList.MaxRows - 1
            If shtPapKomonList(0, TRow).Text = komonsaki Then
                ' The range string uses 1-based row numbers, e.g. sheet row 4 becomes "5:5".
                shtPapKomonList.CellRange = New GrapeCity.Win.ElTabelle.Range((TRow + 1).ToString + ":" + (TRow + 1).ToString)
                shtPapKomonList.UIAction = GrapeCity.Win.ElTabelle.UIAction.ActivatePosition
                ' The ID comes from the cell's Value through NullReplace.NDec, while the name and
                ' unit are read from columns 1 and 2 as text.
                m_KomonsakiID = NullReplace.NDec(shtPapKomonList(0, shtPapKomonList.ActivePosition.Row).Value).ToString
                m_KomonsakiName = shtPapKomonList(1, shtPapKomonList.ActivePosition.Row).Text
                m_PapwinUnit = shtPapKomonList(2, shtPapKomonList.ActivePosition.Row).Text
                Return True
            End If
        Next
        Return False
    End Function

    '一覧をクリックして顧問先選択した場合は選択処理を行う
    Private Sub shtPapKomonList_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles shtPapKomonList.CellClick
        ' A single click only records the row and fills the text box; nothing is saved until the
        ' form closes.
        txtKomonsakiSelect.Value = NullReplace.NDec(shtPapKomonList(0, shtPapKomonList.ActivePosition.Row).Value)
        m_KomonsakiID = NullReplace.NDec(shtPapKomonList(0, shtPapKomonList.ActivePosition.Row).Value).ToString
        m_KomonsakiName = shtPapKomonList(1, shtPapKomonList.ActivePosition.Row).Text
        m_PapwinUnit = shtPapKomonList(2, shtPapKomonList.ActivePosition.Row).Text
    End Sub

    '一覧をダブルクリックしてもその項目で決定になる
    Private Sub shtPapKomonList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles shtPapKomonList.CellDoubleClick
        txtKomonsakiSelect.Value = NullReplace.NDec(shtPapKomonList(0, shtPapKomonList.ActivePosition.Row).Value)
        m_KomonsakiID = NullReplace.NDec(shtPapKomonList(0, shtPapKomonList.ActivePosition.Row).Value).ToString
        m_KomonsakiName = shtPapKomonList(1, shtPapKomonList.ActivePosition.Row).Text
        m_PapwinUnit = shtPapKomonList(2, shtPapKomonList.ActivePosition.Row).Text
        ' Closing here goes through frmCmmZaiSelect_Closing, which saves the row just copied.
        Me.Close()
    End Sub
#End Region

#Region " メソッド "

    ''' <summary>
    ''' Reads the first line of ListPath as a run of fixed-length records and writes one sheet row
    ''' per accepted record, with columns for the number, name, unit folder code and date range;
    ''' EPOS counts the rows written.
    ''' </summary>
    Private Sub KomonListDisplay(ByVal ListPath As String, ByVal RecByte As Integer, ByVal KomonsakiNoPosition As Integer, ByVal KomonsakiNoByte As Integer, _
                                    ByVal DeviceInfoPosition As Integer, ByVal SkipKey As String, ByVal SystemKey As String, _
                                 ByVal UpdateDatePosition As Integer, ByVal UnitKey As String)
        '//*******************************************************************************
        '//  機能      : 顧問先一覧カレントファイル表示処理
        '//  返り値    : なし
        '//*******************************************************************************
        '// パラメータによる一覧の処理を行う
        '// パラメータ１：一覧のパス ListPath = "C:\JalnorexWin\DATA\SAN\D0\HDCTL-F"
        '// パラメータ２：一覧のサイズ RecByte = 160  一覧レコードはそのシステムの長さで読み込み
        '// パラメータ３：顧問先（CID番号）の位置 KomonsakiNoPosition = 2 桁指定　（部数番号はPAPWin9.0から削除のため）
        '// パラメータ４：顧問先（CID番号）の長さ NomonsakiNOByte = 50
        '// パラメータ５：作成機1（システムラインの開始）のパラメータ KomonsakiNoPosition = 65
        '// パラメータ６：区分機能が作成されているかチェックするキー SkipKey = "\xF8F3\xF8F3"
        '// パラメータ７：機能キー SYS = "SAN"
        '//*******************************************************************************

        Dim DataName(999), NoData(999), WrkData(999), CompanyName(999) As String
        Dim FuncName(999), WrkMCD(999), KisyuName(999), MotoData(999) As String
        Dim WrkNengapack(999), SHohiA(999), ListbeforeUnpack(999), ListAfterYear As String
        Dim FuncKbn(999) As String
        Dim ListBeforeYear As String
        Dim ListBefore As String
        Dim UpdateDate As String
        Dim WrkYear As String
        Dim ths As Integer = 0
        Dim EPOS As Integer = 0
        Dim Ret As Integer

        KisyuName(ths) = ""
        FuncKbn(ths) = ""
        NoData(ths) = ""
        WrkData(ths) = ""
        CompanyName(ths) = ""
        KisyuName(ths) = ""
        FuncName(ths) = ""
        FuncKbn(ths) = ""
        WrkMCD(ths) = ""
        KisyuName(ths) = ""
        ListBefore = ""
        SHohiA(ths) = ""
        WrkNengapack(ths) = ""
        ListbeforeUnpack(ths) = ""

        ' From here on, failing statements (for example a missing file or a non-numeric number
        ' field) are skipped instead of reaching the Catch in the Load handler.
        On Error Resume Next
        Ret = FreeFile
        FileOpen(Ret, ListPath, OpenMode.Input)
        ' The whole list is read as a single line, and records are sliced out of it below by
        ' offset.
        ListBefore = LineInput(Ret)
        FileClose(Ret)

        For ths = 0 To 999
            '-1---ｶﾚﾝﾄﾌｧｲﾙ用一覧よりﾚｺｰﾄﾞをｾｯﾄする。
            DataName(ths) = MidB$(ListBefore, (RecByte * ths) + 1, RecByte)
            NoData(ths) = MidB$(DataName(ths), KomonsakiNoPosition, 3)

            ' A zero client number marks the end of the list: the sheet is trimmed to the rows
            ' written so far.
            If CInt(NoData(ths)) = 0 Then
                '最初のレコード以降に空レコードがあれば終了する
                shtPapKomonList.MaxRows = EPOS
                Exit Sub
            End If

            If UpdateDatePosition <> 0 Then
                UpdateDate = MidB$(DataName(ths), UpdateDatePosition, 6)
            End If

            '-2---区分システムスキップキーが含まれているか判断する。

            If InStr(NoData(ths), SkipKey) <> 0 Then
                Exit Sub
            End If

            '-3--ヌルデータの判断と先頭の文字がシステム固有コードに一致しているか 判断する。
            If Trim(NoData(ths)) = "" Then
                Exit Sub
            End If

            '-4--機能データ及び解除残ﾌﾗｸﾞをｾｯﾄする。
            FuncName(ths) = MidB$(DataName(ths), KomonsakiNoPosition + 3, KomonsakiNoByte)

            FuncKbn(ths) = MidB$(DataName(ths), DeviceInfoPosition, 2)

            ' The era digit at DeviceInfoPosition+2 maps 1 to 4 onto the Meiji, Taisho, Showa and
            ' Heisei era names; any other value gives no era prefix.
            Select Case MidB$(DataName(ths), DeviceInfoPosition + 2, 1)
                Case "1"
                    KisyuName(ths) = "明治"
                Case "2"
                    KisyuName(ths) = "大正"
                Case "3"
                    KisyuName(ths) = "昭和"
                Case "4"
                    KisyuName(ths) = "平成"
                Case Else
                    KisyuName(ths) = ""
            End Select
            ' With DeviceInfoPosition 45, this first date is read from positions 48 to 53 as
            ' YYMMDD; "000000" means no date.
            WrkMCD(ths) = MidB$(DataName(ths), DeviceInfoPosition + 3, 6)
            If WrkMCD(ths) = "000000" Then
                WrkMCD(ths) = ""
                ListAfterYear = ""
            Else
                ' 戻し時処理更新日
                ListAfterYear = KisyuName(ths) + MidB$(WrkMCD(ths), 1, 2)
                ListAfterYear = ListAfterYear + "年"
                ListAfterYear = ListAfterYear + MidB$(WrkMCD(ths), 3, 2)
                ListAfterYear = ListAfterYear + "月"
                ListAfterYear = ListAfterYear + MidB$(WrkMCD(ths), 5, 2)
                ListAfterYear = ListAfterYear + "日"
            End If

            ' The second date reuses the same era digit as the first.
            Select Case MidB$(DataName(ths), DeviceInfoPosition + 2, 1)
                Case "1"
                    MotoData(ths) = "明治"
                Case "2"
                    MotoData(ths) = "大正"
                Case "3"
                    MotoData(ths) = "昭和"
                Case "4"
                    MotoData(ths) = "平成"
                Case Else
                    MotoData(ths) = ""
            End Select
            ' With DeviceInfoPosition 45, the second date is read from positions 55 to 60.
            SHohiA(ths) = MidB$(DataName(ths), DeviceInfoPosition + 10, 6)

            If SHohiA(ths) = "000000" Then
                SHohiA(ths) = ""
                ListBeforeYear = ""
            Else
                ' 戻し時処理更新日
                ListBeforeYear = MotoData(ths) + MidB$(SHohiA(ths), 1, 2)
                ListBeforeYear = ListBeforeYear + "年"
                ListBeforeYear = ListBeforeYear + MidB$(SHohiA(ths), 3, 2)
                ListBeforeYear = ListBeforeYear + "月"
                ListBeforeYear = ListBeforeYear + MidB$(SHohiA(ths), 5, 2)
                ListBeforeYear = ListBeforeYear + "日"
            End If


            '-6--システムキーと一覧キーを判断する。
            If InStr(NoData(ths), SkipKey) = 0 Then
                ' UnitKey "**" accepts every unit; any other key skips records whose unit code
                ' differs, without using up a sheet row.
                If UnitKey <> "**" Then
                    If UnitKey <> Mid(FuncKbn(ths), 1, 2) Then GoTo NEXTDATA
                End If

                ' The two-digit unit code "00" to "03" maps to "D0" to "D3"; any other code shows
                ' "F ".
                Select Case Mid(FuncKbn(ths), 1, 2)
                    Case "00"
                        WrkYear = "D0"
                    Case "01"
                        WrkYear = "D1"
                    Case "02"
                        WrkYear = "D2"
                    Case "03"
                        WrkYear = "D3"
                    Case Else
                        WrkYear = "F "
                End Select

                shtPapKomonList(0, EPOS).Value = NoData(ths)
                shtPapKomonList(1, EPOS).Value = FuncName(ths)
                shtPapKomonList(2, EPOS).Value = WrkYear

                ' The "～" separator appears only when both dates exist; otherwise whichever date
                ' is present is shown alone.
                If WrkMCD(ths) = "" Or SHohiA(ths) = "" Then
                    shtPapKomonList(3, EPOS).Value = ListAfterYear & ListBeforeYear
                Else
                    shtPapKomonList(3, EPOS).Value = ListAfterYear & "～" & ListBeforeYear
                End If

                EPOS = EPOS + 1

            End If
NEXTDATA:
        Next ths

    End Sub

    ''' <summary>
    ''' Finds the installation folder: the registry start path locates Jalnorex.ini, and its ESMDIR
    ''' entry is returned; an empty string means the ini file was not found.
    ''' </summary>
    Public Function JalnorexFolder() As String
        '//*******************************************************************************
        '//  機能      : エッサムディレクトリ取得関数
        '//  返り値    : 結果文字列
        '//*******************************************************************************
        Dim ESMINI As String
        Dim esm_fold As String

        '呼出元共通定数定義(New)を行っているため　GetInt は使用できない
        esm_fold = GetSetting("JalnorexSoft", "Startup", "Path", "**")
        ESMINI = esm_fold & "\Jalnorex.ini"

        If esm_fold = "**" Then
            Dim CDrive As String = "C:"
            ESMINI = CDrive & "\" & "Jalnorex.ini"
        End If

        ' A missing ini file returns an empty string, which callers treat as "not installed".
        If Dir(ESMINI, vbNormal) = "" Then
            Return ""

        End If

        Return IniFileUtil.GetIni("ｼｽﾃﾑ情報", "ESMDIR", "", ESMINI)

    End Function

#End Region

End Class
