' Lets the user link each client (顧問先) to one company fetched from a cloud web service, and saves
' the changed links when the form closes. On load the company list goes into CmpList, the client
' values are turned into ListDS, a snapshot is kept in ListDSInit, and the company sheet is
' filled; the client sheet is rebuilt from ListDS whenever the corporation option or a kana-row
' button changes. The set and release commands (buttons, F5, F8) change ListDS and both sheets
' together, and a light cyan row color in the company sheet serves as the marker that a company is
' already linked. On closing, rows whose CorporateID still equals the snapshot are dropped, and
' the rest go to the update gateway together with the IDs gathered in DelKmnList. UserID and
' PassWord must be set before the form loads, because the web service call sends them.
Imports Jalnorex.Ixvorio.Common
Imports System.Net
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.Data.FwkConst
Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("10.0.15")> _
Public Class frmCmmMeetingLinkSetting

#Region "フィールド"
    ''' <summary>
    ''' Working table of clients and their current company link. SetNewLinkListDS edits its rows in
    ''' place and SetLinkList filters it for display; on close MergeListDS reduces it to the changed
    ''' rows only.
    ''' </summary>
    Private ListDS As DataSet                          '一覧用DataSet
    ''' <summary>
    ''' Snapshot taken right after MakeListDS. MergeListDS compares it to ListDS by row index, so
    ''' the two tables must keep the same row order.
    ''' </summary>
    Private ListDSInit As DataSet                      '一覧チェック用DataSet
    ''' <summary>
    ''' Result of the web service call. Load goes on only when returnCD is "00" and companys has at
    ''' least one entry, and MakeListDS and SetLinkSetteiList index companys on that basis.
    ''' </summary>
    Private CmpList As net.essamcloud.www.companyList  '集い企業リスト取得データ

    ''' <summary>
    ''' Client IDs whose stored CorporateID matched no fetched company. MakeListDS collects them and
    ''' the closing handler passes them to UpDateKmnVal.
    ''' </summary>
    Private DelKmnList As New ArrayList                '解除用一覧データセット

    ''' <summary>
    ''' Sign-in values sent as arguments to getCompanyList; they must be assigned through the
    ''' properties before Load runs.
    ''' </summary>
    Private m_UserID As String
    Private m_PassWord As String

    ''' <summary>
    ''' Background color of the active company-sheet cell, saved so the EnteringCell handler can
    ''' repaint the cell being left. Code that recolors the active row must refresh it, or the old
    ''' color comes back when the cursor moves.
    ''' </summary>
    Private bkBackColor As Color

    ' 「進捗」ダイアログボックス
    Private myProgress As JalnorexProgressDialog

    Public Property UserID() As String
        Get
            Return m_UserID
        End Get
        Set(ByVal value As String)
            m_UserID = value
        End Set
    End Property

    Public Property PassWord() As String
        Get
            Return m_PassWord
        End Get
        Set(ByVal value As String)
            m_PassWord = value
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "フォームイベント"

    '**************************************************
    '**　処理区分：　フォームイベント
    '**　処理名称：　初期表示時
    '**　処理説明：　初期表示時に初期値設定をする
    '**************************************************
    Private Sub frmCmmMeetingLinkSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' GetCompanyList returns an empty string on success; any other text is the message to
        ' show.
        Dim CompanyMsg As String = ""
        Try
            ' The progress dialog stays up for the whole load. Finally closes it on every path,
            ' and the error branches close it first so it does not sit over their message boxes.
            Call ShowProgress()

            ' Both sheets start empty, so an early exit leaves no rows on screen.
            shtLinkSetteiList.MaxRows = 0               '顧問先リスト初期化
            shtMeetingUserInfoList.MaxRows = 0          '集い企業リスト初期化

            '集い企業一覧取得処理処理
            CompanyMsg = GetCompanyList()
            ' The company list has to be fetched first, because MakeListDS and SetLinkSetteiList
            ' both read CmpList.companys.
            If CompanyMsg.Trim().Length() > 0 Then      '集い企業リスト取得がエラーの場合
                Call CloseProgress()
                Framework.UI.UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_MLS_Company", "1", "情報取得", "2", CompanyMsg, "", "")
                Call CloseMe()
                Exit Sub
            End If

            '一覧データ作成処理
            Call MakeListDS()
            ' MakeListDS sets ListDS to Nothing after it has already shown its own no-client
            ' message.
            If ListDS Is Nothing Then
                Call CloseMe()
                Exit Sub
            End If
            If ListDS.Tables(0).Rows.Count <= 0 Then    '表示する顧問先がない場合
                Call CloseMe()
                Exit Sub
            End If
            ' The snapshot must be taken before any user edit, since MergeListDS treats rows that
            ' still equal it as unchanged.
            ListDSInit = ListDS.Copy()                  'データセットを保持
            Call SetLinkSetteiList()                    '顧問先リスト表示処理
            ' These two selections set the "all" filters that SetLinkList reads. SetLinkSetteiList
            ' fills only the company sheet; the client sheet is filled by SetLinkList, which the
            ' change handlers of these controls call.
            optHojinKojinKbn.CheckedIndex = 0           '法人処理区分「すべて」選択処理
            optAkasatana00.Checked = True               '検索キー「すべて」選択

        Catch exw As WebException
            Logger.Instance.WriteLine(LogLevel.Fatal, exw.ToString())
            UIUtil.ShowErrorMessage("インターネットに接続できませんでした。インターネット設定を確認した後に再度おこなってください。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Call CloseMe()
            Exit Sub
        Catch ex As Exception   '例外が発生した時
            Logger.Instance.WriteTrace(LogLevel.[Fatal], ex.ToString())
            UIUtil.ShowErrorMessage("起動処理中にエラーが発生しました。" & vbCrLf & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Call CloseMe()
            Exit Sub
        Finally
            Call CloseProgress()
        End Try

    End Sub

    '**************************************************
    '**　処理区分：　フォームイベント
    '**　処理名称：　終了時
    '**　処理説明：　フォーム終了時にデータを更新する
    '**************************************************
    Private Sub frmCmmMeetingLinkSetting_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Saves on close: the list is first reduced to changed rows, then sent to the gateway
        ' together with DelKmnList.
        Dim CmmGw As New Jalnorex.Ixvorio.Common.UI.ServiceGateway.CmmKmnValueBusinessLogicGW
        Dim EditMsg As String = ""

        Try
            ' Must run before UpDateKmnVal so that only rows whose CorporateID differs from the
            ' snapshot are sent.
            Call MergeListDS()          '一覧データマージ(デリート)処理
            ' A non-empty return text is treated as a list of failures and shown in the large
            ' message box.
            EditMsg = CmmGw.UpDateKmnVal(UserContext, ListDS, DelKmnList)
            If Not EditMsg Is Nothing Then
                If EditMsg.Trim.Length > 0 Then
                    UIUtil.ShowBigMessage(Me.UserContext, "Cmm_Err_MLS_CompanyLink", "1", "顧問先", "2", EditMsg, "", "")
                End If
            End If

        Catch ex As Exception   '例外が発生した時
            Logger.Instance.WriteTrace(LogLevel.[Fatal], ex.ToString())
            UIUtil.ShowErrorMessage("終了処理中にエラーが発生しました。" & vbCrLf & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            ' The close still goes ahead after an error, because e.Cancel is never set here.
            Exit Sub
        Finally
            CmmGw = Nothing
        End Try

    End Sub

#End Region
#Region "イベント"

    '**************************************************
    '**　処理区分：　イベント
    '**　処理名称：　法人処理区分絞り込み
    '**　処理説明：　法人処理区分で絞り込み処理
    '**************************************************
    Private Sub optHojinKojinKbn_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optHojinKojinKbn.ValueChanged

        Try
            ' Rebuilds the client sheet with the new corporation filter, keeping the kana-row
            ' filter as it is.
            Call SetLinkList()              '処理区分で一覧の絞込み処理

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())     '例外が発生した時
            UIUtil.ShowErrorMessage("法人処理区分絞り込み処理中にエラーが発生しました。" + vbCrLf + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Exit Sub
        End Try
    End Sub

    '**************************************************
    '**　処理区分：　イベント
    '**　処理名称：　検索キー絞り込み
    '**　処理説明：　検索キーで絞り込み処理
    '**************************************************
    Private Sub optAkasatana_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana11.CheckedChanged, optAkasatana10.CheckedChanged, optAkasatana09.CheckedChanged, optAkasatana08.CheckedChanged, optAkasatana07.CheckedChanged, optAkasatana06.CheckedChanged, optAkasatana05.CheckedChanged, optAkasatana04.CheckedChanged, optAkasatana03.CheckedChanged, optAkasatana02.CheckedChanged, optAkasatana01.CheckedChanged, optAkasatana00.CheckedChanged

        Dim rdoButton As JalnorexRadioButton

        Try
            rdoButton = CType(sender, JalnorexRadioButton)
            ' CheckedChanged fires both for the button being cleared and for the one being set.
            ' Acting only on the checked one gives a single rebuild per click.
            If rdoButton.Checked = True Then Call SetLinkList()            'チェックボックス変更

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())     '例外が発生した時
            UIUtil.ShowErrorMessage("検索キー絞り込み処理中にエラーが発生しました。" + vbCrLf + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Exit Sub
        End Try
    End Sub

    '**************************************************
    '**　処理区分：　イベント
    '**　処理名称：　集い企業設定（リスト）クリック時
    '**　処理説明：　集い企業のリンク設定処理
    '**************************************************
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettei.Click

        Try
            ' Mode 0 links the selected company to the selected client; F5 runs the same path.
            Call SetKmnCorpLink(0)                                          '顧問先集い企業設定

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())                 '例外が発生した時
            UIUtil.ShowErrorMessage("設定処理中にエラーが発生しました。" + vbCrLf + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Exit Sub
        End Try
    End Sub

    '**************************************************
    '**　処理区分：　イベント
    '**　処理名称：　解除ボタンクリック時
    '**　処理説明：　顧問先集い企業解除処理
    '**************************************************
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Try
            ' Mode 1 clears the selected client's link; F8 runs the same path.
            Call SetKmnCorpLink(1)                                          '顧問先集い企業解除

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())                 '例外が発生した時
            UIUtil.ShowErrorMessage("解除処理中にエラーが発生しました。" + vbCrLf + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Exit Sub
        End Try
    End Sub

    '**************************************************
    '**　処理区分：　イベント
    '**　処理名称：　F5キーハンドル
    '**　処理説明：　顧問先集い企業リンク処理
    '**************************************************
    Private Sub uclBaseFunction_F5KeyDown() Handles uclBaseFunction.F5KeyDown

        Try
            Call SetKmnCorpLink(0)                                          '顧問先集い企業設定

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())                 '例外が発生した時
            UIUtil.ShowErrorMessage("設定処理中にエラーが発生しました。" + vbCrLf + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Exit Sub
        End Try
    End Sub
    '**************************************************
    '**　処理区分：　イベント
    '**　処理名称：　F8キーハンドル
    '**　処理説明：　顧問先集い企業解除処理
    '**************************************************
    Private Sub uclBaseFunction_F8KeyDown() Handles uclBaseFunction.F8KeyDown

        Try
            Call SetKmnCorpLink(1)                                          '顧問先集い企業解除

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())                 '例外が発生した時
            UIUtil.ShowErrorMessage("解除処理中にエラーが発生しました。" + vbCrLf + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Exit Sub
        End Try
    End Sub
    '**************************************************
    '**　処理区分：　イベント
    '**　処理名称：　閉じるボタンクリック時
    '**　処理説明：　閉じる処理
    '**************************************************
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown

        Try
            CloseMe()                                          '終了処理

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())                 '例外が発生した時
            UIUtil.ShowErrorMessage("終了処理中にエラーが発生しました。" + vbCrLf + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Exit Sub
        End Try
    End Sub


#End Region

#Region "関数"
    '**************************************************
    '**　処理区分：　関数
    '**　処理名称：　集い企業一覧取得処理
    '**　処理説明：　集い企業一覧を取得する
    '**************************************************
    Private Function GetCompanyList() As String

        ' The result is an empty string when the list can be used, the service's returnMsg when
        ' returnCD is not "00", or a fixed message when companys is missing or empty. Exceptions,
        ' including WebException, are logged and passed up to Load.
        Dim UserSetteiGw As New Jalnorex.Ixvorio.Common.UI.ServiceGateway.CmmUserSetteiBusinessLogicGW()
        Dim CloudSvc As New net.essamcloud.www.CloudServiceService

        Try
            ' Basic authentication on the service proxy is separate from the UserID and PassWord
            ' sent as call arguments.
            CloudSvc.Credentials = New NetworkCredential("YOUR_BASIC_AUTH_ID", "YOUR_BASIC_AUTH_PASSWORD")         'クラウド Basic 認証　Id、パスワード設定

            ' The result is kept in the field so that later methods can read the company list
            ' without calling the service again.
            CmpList = CloudSvc.getCompanyList(UserID, PassWord)
            If Not CmpList.returnCD.Equals("00") Then
                Return CmpList.returnMsg
            End If
            If CmpList.returnCD.Equals("00") Then
                If CmpList.companys Is Nothing Then
                    Return "企業情報を取得できませんでした。"
                ElseIf CmpList.companys.Length <= 0 Then
                    Return "企業情報を取得できませんでした。"
                End If
            End If
            Return ""

        Catch ex As Exception

            Logger.Instance.WriteLine(Framework.Library.LogLevel.[Fatal], ex.ToString())
            Throw ex

        Finally
            UserSetteiGw = Nothing
            CloudSvc = Nothing
        End Try
    End Function

#End Region
#Region "内部処理"

    '**************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　一覧データ作成処理
    '**　処理説明：　一覧データを作成する
    '**************************************************
    Private Sub MakeListDS()

        ' Builds ListDS with one row per client. CorporateID and CorporateName are filled only
        ' when the stored company code is found among the fetched companies.
        Dim CmmKmnValGw As New Jalnorex.Ixvorio.Common.UI.ServiceGateway.CmmKmnValueBusinessLogicGW
        Dim KomonsakiName As String = ""
        Dim row As DataRow
        Dim KmnLinkListDT As DataTable
        Dim CorpMsg As New StringBuilder

        Try
            CorpMsg.Remove(0, CorpMsg.Length)           '変数メッシージを初期化
            Dim dsKomonsaki As DataSet = CmmKmnValGw.GetKomonsakiValue(Me.UserContext)
            ' With no clients, the progress dialog is closed before the message so it cannot hide
            ' it. ListDS set to Nothing then tells Load to close the form.
            If dsKomonsaki Is Nothing OrElse dsKomonsaki.Tables(0).Rows.Count <= 0 Then '顧問先コードがない場合
                Call CloseProgress()
                UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_MLS_NoKomonsaki", "", "", "", "", "", "")
                ListDS = Nothing
                Exit Sub
            End If
            ListDS = New DataSet("ListDS")                      '一覧データセット作成
            KmnLinkListDT = ListDS.Tables.Add("ListDT")         '一覧データテーブル作成
            ' Of these columns, only the first seven are read elsewhere in this form; the two Auto
            ' columns are written only in this method.
            KmnLinkListDT.Columns.Add("KomonsakiID", Type.GetType("System.String"))     '顧問先コード
            KmnLinkListDT.Columns.Add("KomonsakiName", Type.GetType("System.String"))   '顧問先名称
            KmnLinkListDT.Columns.Add("HojinKojinKbn", Type.GetType("System.Boolean"))  '法人個人区分
            KmnLinkListDT.Columns.Add("KensakuKey", Type.GetType("System.String"))      '検索キー
            KmnLinkListDT.Columns.Add("CorporateID", Type.GetType("System.String"))     '集い企業コード
            KmnLinkListDT.Columns.Add("CorporateName", Type.GetType("System.String"))   '集い企業名称
            KmnLinkListDT.Columns.Add("NaibuID", Type.GetType("System.String"))         '内部接続ID
            KmnLinkListDT.Columns.Add("AutoCorporateID", Type.GetType("System.String")) '自動設定集い企業コード
            KmnLinkListDT.Columns.Add("AutoCorporateName", Type.GetType("System.String")) '自動設定集い企業名称

            ' KomonsakiName holds the previous row's client ID. A row with the same ID as the row
            ' before it is skipped, so only adjacent duplicates drop out: IDs A, A, B, A give rows
            ' A, B, A.
            For Each rowKomonsaki As DataRow In dsKomonsaki.Tables(0).Rows
                If Not KomonsakiName.Trim.Equals(NullReplace.NStr(rowKomonsaki("KomonsakiID"))) Then
                    row = KmnLinkListDT.NewRow()
                    row("KomonsakiID") = NullReplace.NStr(rowKomonsaki("KomonsakiID")) '顧問先コード
                    row("KomonsakiName") = NullReplace.NStr(rowKomonsaki("KomonsakiName")) '顧問先名称
                    row("HojinKojinKbn") = NullReplace.NBool(rowKomonsaki("HojinKojinKbn")) '法人個人区分
                    row("KensakuKey") = NullReplace.NStr(rowKomonsaki("KensakuKey")) '検索キー
                    row("NaibuID") = NullReplace.NStr(rowKomonsaki("NaibuID")) '内部接続ID
                    ' A client with no stored company skips the search and is added with empty
                    ' link columns.
                    If NullReplace.NStr(rowKomonsaki("CorporateID")).Length > 0 Then
                        ' Each pass does two matches: the stored code against groupID, and the
                        ' client name against companyName. The loop ends early only when both have
                        ' matched; otherwise it runs to the last company.
                        For i As Integer = 0 To CmpList.companys.Length() - 1
                            If CmpList.companys(i).groupID.Trim().Equals(NullReplace.NStr(rowKomonsaki("CorporateID"))) Then
                                row("CorporateID") = NullReplace.NStr(rowKomonsaki("CorporateID")) '集い企業コード
                                row("CorporateName") = CmpList.companys(i).companyName '集い企業名称
                                If NullReplace.NStr(row("AutoCorporateID")).Length() > 0 Then Exit For
                            Else
                                ' The unmatched check runs only on the last company, and only if
                                ' no earlier company filled CorporateID. For groupIDs X, Y and
                                ' stored code Z, at i = 1 CorporateID is still empty, so the
                                ' client is listed and added to DelKmnList; the row itself is
                                ' still added, with empty link columns.
                                If i = CmpList.companys.Length() - 1 Then
                                    If NullReplace.NStr(row("CorporateID")).Length() <= 0 Then      '合致する集い企業がない場合
                                        CorpMsg.Append(NullReplace.NStr(rowKomonsaki("KomonsakiID")))   '顧問先コード
                                        CorpMsg.Append(" ")
                                        CorpMsg.Append(NullReplace.NStr(rowKomonsaki("KomonsakiName"))) '顧問先名称
                                        CorpMsg.Append(vbCrLf)
                                        DelKmnList.Add(NullReplace.NStr(rowKomonsaki("KomonsakiID")))   '連携解除をした顧問先をリストに追加
                                    End If
                                End If
                            End If
                            '自動設定
                            If CmpList.companys(i).companyName.Replace(" ", "").Equals(NullReplace.NStr(rowKomonsaki("KomonsakiName")).Replace(" ", "")) Then
                                row("AutoCorporateID") = CmpList.companys(i).companyName
                                row("AutoCorporateName") = CmpList.companys(i).companyName    '集い企業名称
                                If NullReplace.NStr(row("CorporateID")).Length() > 0 OrElse _
                                      NullReplace.NStr(row("CorporateName")).Length() > 0 Then Exit For
                            End If
                        Next
                    End If
                    KmnLinkListDT.Rows.Add(row)                                         '行追加
                End If
                ' This is the key that the duplicate check compares the next row against.
                KomonsakiName = NullReplace.NStr(rowKomonsaki("KomonsakiID"))
            Next

            ' One combined message lists every client whose stored company was not found, one per
            ' line as ID and name.
            If CorpMsg.Length > 0 Then
                Framework.UI.UIUtil.ShowBigMessage(Me.UserContext, "Cmm_Err_MLS_CompanyLink", "1", "顧問先と連携設定した企業", "2", CorpMsg.ToString(), "", "")
            End If

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())
            Throw ex
        Finally
            CmmKmnValGw = Nothing
        End Try
    End Sub

    '***************************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　顧問先リスト表示
    '**　処理説明：　顧問先リスト表示処理
    '***************************************************************
    Private Sub SetLinkSetteiList()

        ' Fills the company sheet from CmpList in service order. Each row is colored by whether
        ' any ListDS row references its groupID.
        Dim tedEditor As GrapeCity.Win.ElTabelle.Editors.TextEditor   'テキストセルエディタクラス
        Dim i As Integer
        Dim arrLinkCorp() As DataRow

        tedEditor = New GrapeCity.Win.ElTabelle.Editors.TextEditor()

        Try
            tedEditor.MultiLine = False                                  'セルのテキストを折り返す
            tedEditor.ReadOnly = True
            shtMeetingUserInfoList.Redraw = False                        '集い企業一覧初期化
            shtMeetingUserInfoList.MaxRows = 0
            ' MaxRows grows by one per company, so row i exists before it is addressed.
            For i = 0 To CmpList.companys.Length() - 1                   '集い企業一覧表示処理
                shtMeetingUserInfoList.MaxRows = i + 1
                shtMeetingUserInfoList.Rows(i).Editor = tedEditor
                shtMeetingUserInfoList(0, i).Text = CmpList.companys(i).groupID         '集い企業コード
                shtMeetingUserInfoList(1, i).Text = CmpList.companys(i).companyName     '集い企業名称
                ' Single quotes are doubled to escape them in the Select filter; a groupID of O'K
                ' becomes 'O''K'.
                arrLinkCorp = ListDS.Tables(0).Select("CorporateID = '" & Replace(CmpList.companys(i).groupID, "'", "''") & "'")
                If Not arrLinkCorp Is Nothing AndAlso arrLinkCorp.Length > 0 Then
                    ' Light cyan (204, 255, 255) marks a company already linked to a client.
                    ' SetKmnCorpLink reads this exact color back as the linked state, so both
                    ' places must use the same value.
                    shtMeetingUserInfoList.Rows(i).BackColor = Color.FromArgb(204, 255, 255)
                Else
                    shtMeetingUserInfoList.Rows(i).BackColor = Color.White
                End If
            Next
            SetSheetBorder(shtMeetingUserInfoList)
            ' Saves the active cell's color so that EnteringCell can restore it when the cursor
            ' first moves.
            bkBackColor = shtMeetingUserInfoList(shtMeetingUserInfoList.ActivePosition.Column, shtMeetingUserInfoList.ActivePosition.Row).BackColor

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())
            Throw ex
        Finally
            tedEditor = Nothing
            ' Finally re-enables redraw even when an exception escapes.
            shtMeetingUserInfoList.Controller.InitCell()            'セル位置初期化
            shtMeetingUserInfoList.Redraw = True                    '再描画
        End Try
    End Sub

    '***************************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　顧問先リスト絞込み表示
    '**　処理説明：　顧問先リスト絞込み表示処理
    '***************************************************************
    Private Sub SetLinkList()

        ' Rebuilds the client sheet from ListDS with a DataTable.Select filter built from the
        ' corporation option and the kana-row buttons.
        Dim strWhereOp As String = ""
        Dim strWhereKey As String = ""
        Dim strFind As New StringBuilder
        Dim arrKensakuKey As ArrayList
        Dim tedEditor As GrapeCity.Win.ElTabelle.Editors.TextEditor   'テキストセルエディタクラス
        Dim sctitm(0) As GrapeCity.Win.ElTabelle.SortItem 'ソート汎用配列
        Dim CountKey As Integer
        Dim arrFilterCorp() As DataRow
        Dim CorpRowCount As Integer

        tedEditor = New GrapeCity.Win.ElTabelle.Editors.TextEditor()
        Try
            shtLinkSetteiList.Redraw = False                                    '一覧初期化
            shtLinkSetteiList.MaxRows = 0
            ' This early exit still passes through Finally, so redraw is turned back on and the
            ' sheet is left empty.
            If ListDS Is Nothing OrElse ListDS.Tables(0).Rows.Count <= 0 Then
                Exit Sub
            End If

            strFind.Remove(0, strFind.Length())
            '法人処理区分絞込み
            Select Case optHojinKojinKbn.CheckedIndex
                Case 1
                    strFind.Append("HojinKojinKbn = 'False'")          '法人
                Case 2
                    strFind.Append("HojinKojinKbn = 'True'")           '個人
            End Select
            '検索キー絞込み
            If Not optAkasatana00.Checked Then
                arrKensakuKey = GetKensakuKey()
                If Not arrKensakuKey Is Nothing AndAlso arrKensakuKey.Count >= 1 Then
                    ' AND joins the two filters so that a row must pass both.
                    If strFind.Length() > 0 Then strFind.Append(" AND ")

                    ' Button 11 keeps keys that start with none of the kana, plus empty or null
                    ' keys. For kana あ and い the filter is "( (Kensakukey Not Like 'あ%' AND
                    ' Kensakukey Not Like 'い%' ) OR KensakuKey is Null OR KensakuKey = '')". The
                    ' other buttons join Like terms with OR, such as "(Kensakukey Like 'か%' OR
                    ' Kensakukey Like 'き%' …)".
                    If optAkasatana11.Checked Then
                        strWhereOp = " AND "
                        strWhereKey = "Kensakukey Not Like "
                        strFind.Append("( (")
                    Else
                        strWhereOp = " OR "
                        strWhereKey = "Kensakukey Like "
                        strFind.Append("(")
                    End If

                    For CountKey = 0 To arrKensakuKey.Count() - 1
                        If CountKey > 0 Then strFind.Append(strWhereOp)
                        strFind.Append(strWhereKey)
                        strFind.Append("'")
                        strFind.Append(arrKensakuKey(CountKey))
                        strFind.Append("%'")
                    Next
                    ' The extra parentheses opened for button 11 keep the Null and empty checks
                    ' outside the AND chain.
                    If optAkasatana11.Checked Then
                        strFind.Append(" ) OR KensakuKey is Null OR KensakuKey = ''")
                    End If
                    strFind.Append(")")
                End If
            End If

            arrFilterCorp = ListDS.Tables(0).Select(strFind.ToString())                            '絞込み実行
            ' When no row matches, the sheet stays empty.
            If arrFilterCorp Is Nothing OrElse arrFilterCorp.Length <= 0 Then       '絞込みした結果データがない場合
                Exit Sub
            End If

            tedEditor.ReadOnly = True
            tedEditor.MultiLine = False                                              'セルのテキストを折り返す
            For CorpRowCount = 0 To arrFilterCorp.Length() - 1                       '企業情報をシートに追加
                shtLinkSetteiList.MaxRows = CorpRowCount + 1
                shtLinkSetteiList.Rows(CorpRowCount).Editor = tedEditor              '編集情報をエディタに設定
                ' Columns 0 to 4 hold client ID, client name, company code, company name and
                ' NaibuID. SetKmnCorpLink and SetNewLinkListDS read columns 0 and 2 by these
                ' positions.
                shtLinkSetteiList(0, CorpRowCount).Text = NullReplace.NStr(arrFilterCorp(CorpRowCount).Item("KomonsakiID"))
                shtLinkSetteiList(1, CorpRowCount).Text = NullReplace.NStr(arrFilterCorp(CorpRowCount).Item("KomonsakiName"))

                shtLinkSetteiList(2, CorpRowCount).Text = NullReplace.NStr(arrFilterCorp(CorpRowCount).Item("CorporateID"))
                shtLinkSetteiList(3, CorpRowCount).Text = NullReplace.NStr(arrFilterCorp(CorpRowCount).Item("CorporateName"))
                shtLinkSetteiList(4, CorpRowCount).Text = NullReplace.NStr(arrFilterCorp(CorpRowCount).Item("NaibuID"))
            Next

            ' The sort runs after filling, so the order of sheet rows differs from the order in
            ' ListDS. Sheet rows are matched back to ListDS through the client ID in column 0.
            sctitm(0) = New GrapeCity.Win.ElTabelle.SortItem(0, True, GrapeCity.Win.ElTabelle.SortOrder.Descending)
            shtLinkSetteiList.Sort(sctitm)          '顧問先コードの順にソート
            SetSheetBorder(shtLinkSetteiList)

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())
            Throw ex
        Finally
            tedEditor = Nothing
            shtLinkSetteiList.Controller.InitCell()
            shtLinkSetteiList.Redraw = True                                         '再描画
        End Try
    End Sub

    '****************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　検索キーを取得
    '**　処理説明：　検索キーを取得して、リストを返す
    '****************************************************
    Private Function GetKensakuKey() As ArrayList

        ' Returns the kana list of the first checked button among 01 to 10. When none of them is
        ' checked, as with button 11, it returns all ten lists combined, which SetLinkList uses
        ' for its Not Like terms.
        Dim arrKensakuKey As New ArrayList
        Dim KensakuKyhin As ArrayList()
        Dim aryKensakuKey(0 To 9) As JalnorexRadioButton
        Dim arrGyou As Integer

        aryKensakuKey(0) = optAkasatana01
        aryKensakuKey(1) = optAkasatana02
        aryKensakuKey(2) = optAkasatana03
        aryKensakuKey(3) = optAkasatana04
        aryKensakuKey(4) = optAkasatana05
        aryKensakuKey(5) = optAkasatana06
        aryKensakuKey(6) = optAkasatana07
        aryKensakuKey(7) = optAkasatana08
        aryKensakuKey(8) = optAkasatana09
        aryKensakuKey(9) = optAkasatana10

        ' Each row's list is built before its button is checked, so the combined list gains rows
        ' only up to the first checked button.
        ReDim KensakuKyhin(0 To aryKensakuKey.Length() - 1)                            '行数に応じて検索キーの行数を確保
        For arrGyou = 0 To aryKensakuKey.Length() - 1
            KensakuKyhin(arrGyou) = New ArrayList()
            Select Case arrGyou
                Case 0
                    KensakuKyhin(arrGyou).AddRange(New String() {"あ", "い", "う", "え", "お"})
                Case 1
                    KensakuKyhin(arrGyou).AddRange(New String() {"か", "き", "く", "け", "こ", "が", "ぎ", "ぐ", "げ", "ご"})
                Case 2
                    KensakuKyhin(arrGyou).AddRange(New String() {"さ", "し", "す", "せ", "そ", "ざ", "じ", "ず", "ぜ", "ぞ"})
                Case 3
                    KensakuKyhin(arrGyou).AddRange(New String() {"た", "ち", "つ", "て", "と", "だ", "ぢ", "づ", "で", "ど"})
                Case 4
                    KensakuKyhin(arrGyou).AddRange(New String() {"な", "に", "ぬ", "ね", "の"})
                Case 5
                    KensakuKyhin(arrGyou).AddRange(New String() {"は", "ひ", "ふ", "へ", "ほ", "ば", "び", "ぶ", "べ", "ぼ", "ぱ", "ぴ", "ぷ", "ぺ", "ぽ"})
                Case 6
                    KensakuKyhin(arrGyou).AddRange(New String() {"ま", "み", "む", "め", "も"})
                Case 7
                    KensakuKyhin(arrGyou).AddRange(New String() {"や", "ゆ", "よ"})
                Case 8
                    KensakuKyhin(arrGyou).AddRange(New String() {"ら", "り", "る", "れ", "ろ"})
                Case 9
                    KensakuKyhin(arrGyou).AddRange(New String() {"わ", "を", "ん"})
            End Select
            If aryKensakuKey(arrGyou).Checked Then                                 '検索キーが選択されている場合
                ' Returning here ends the search at the first checked button and drops the rows
                ' collected before it.
                GetKensakuKey = KensakuKyhin(arrGyou)
                Exit Function
            Else
                arrKensakuKey.AddRange(KensakuKyhin(arrGyou))
            End If
        Next

        Return arrKensakuKey                                                       '値を返す
    End Function

    '***************************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　シートの枠線を設定する
    '***************************************************************
    Private Sub SetSheetBorder(ByVal ArgJalnorexSheetEX As JalnorexSheetEx)

        ' Draws a black hairline border on all sides of the cell range built from (0, 0, 0, 0). An
        ' empty sheet is left unchanged.
        Dim targetRange As New GrapeCity.Win.ElTabelle.Range(0, 0, 0, 0, GrapeCity.Win.ElTabelle.RangeStyle.Cells)
        Dim bLine As New GrapeCity.Win.ElTabelle.BorderLine

        bLine.Color = Color.Black
        bLine.LineStyle = GrapeCity.Win.ElTabelle.BorderLineStyle.Hair
        If ArgJalnorexSheetEX.MaxRows > 0 Then                                 '枠線設定
            ArgJalnorexSheetEX.SetBorder(targetRange, bLine, GrapeCity.Win.ElTabelle.Borders.All)
        End If
        If ArgJalnorexSheetEX.MaxRows > 0 Then                                 '枠線設定
            ArgJalnorexSheetEX.SetBorder(targetRange, bLine, GrapeCity.Win.ElTabelle.Borders.All)
        End If
    End Sub

    '***************************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　集い企業連携設定処理
    '**　処理説明：　集い企業連携 リスト設定・解除処理
    '***************************************************************
    Private Sub SetKmnCorpLink(ByVal ArgShoriKbn As Integer)

        ' Mode 0 links the first selected company row to the first selected client row, and mode 1
        ' clears that client's link. Only element 0 of each selection is used.
        Dim CorpCode As String
        Dim CorpName As String
        Dim CorpMsg As New StringBuilder
        Dim ArrSctRowCorp() As String           '選択行リスト(企業一覧)
        Dim ArrSctRowKomonsaki() As String      '選択行リスト(顧問先リスト)
        Dim CorpListFilter As String = ""
        Dim i As Integer

        Try
            ' Redraw is turned off for both sheets. Every Exit Sub below still passes through
            ' Finally, which turns it back on and resets the cell position.
            shtMeetingUserInfoList.Redraw = False                   '集い企業一覧再描画初期化
            shtLinkSetteiList.Redraw = False                        '顧問先リスト再描画初期化
            ' Both sheets need whole rows selected. A selection of cells only gives Nothing, and
            ' the command then does nothing.
            ArrSctRowCorp = GetSheetListSctRow(shtMeetingUserInfoList)
            If ArrSctRowCorp Is Nothing OrElse ArrSctRowCorp.Length <= 0 Then
                Exit Sub
            End If
            ArrSctRowKomonsaki = GetSheetListSctRow(shtLinkSetteiList)
            If ArrSctRowKomonsaki Is Nothing OrElse ArrSctRowKomonsaki.Length <= 0 Then
                Exit Sub
            End If
            CorpListFilter = ""
            CorpMsg.Remove(0, CorpMsg.Length)                       '変数メッシージを初期化
            Select Case ArgShoriKbn
                Case 0                                              '顧問先リスト設定
                    CorpCode = NullReplace.NStr(shtMeetingUserInfoList(0, CInt(ArrSctRowCorp(0))).Text)
                    CorpName = NullReplace.NStr(shtMeetingUserInfoList(1, CInt(ArrSctRowCorp(0))).Text)    '集い企業名称
                    ' Linking a client to the company it already has does nothing.
                    If CorpCode.Equals(NullReplace.NStr(shtLinkSetteiList(2, CInt(ArrSctRowKomonsaki(0))).Text)) Then
                        Exit Sub
                    End If

                    ' If the client is already linked elsewhere, its current link is listed from
                    ' ListDS and the user is asked to confirm. No cancels with nothing changed.
                    If NullReplace.NStr(shtLinkSetteiList(2, CInt(ArrSctRowKomonsaki(0))).Text).Length > 0 Then
                        CorpListFilter = "KomonsakiID = '" & Replace(NullReplace.NStr(shtLinkSetteiList(0, CInt(ArrSctRowKomonsaki(0))).Text), "'", "''") & "'"
                        For Each linkCorp As DataRow In ListDS.Tables(0).Select(CorpListFilter)
                            CorpMsg.Append(NullReplace.NStr(linkCorp("CorporateID")))               '集い企業コード
                            CorpMsg.Append("　")
                            CorpMsg.Append(NullReplace.NStr(linkCorp("CorporateName")))             '集い企業名称
                            CorpMsg.Append(vbCrLf)
                        Next

                        If UIUtil.ShowMessage(Me.UserContext, "Cmm_Con_MLS_ChangeLink", "1", "顧問先", "2", "企業", "3", CorpMsg.ToString()) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                        ' The buffer is cleared so that the next prompt lists only clients.
                        CorpMsg.Remove(0, CorpMsg.Length)
                    End If

                    ' A cyan row means the company already belongs to a client, and the user must
                    ' confirm taking it over. Otherwise the row turns cyan now, and bkBackColor is
                    ' updated when it is the active row so that EnteringCell does not repaint the
                    ' old white.
                    If shtMeetingUserInfoList.Rows(CInt(ArrSctRowCorp(0))).BackColor = Color.FromArgb(204, 255, 255) Then
                        CorpListFilter = "CorporateID = '" & Replace(CorpCode, "'", "''") & "'"
                        For Each linkCorp As DataRow In ListDS.Tables(0).Select(CorpListFilter)
                            CorpMsg.Append(NullReplace.NStr(linkCorp("KomonsakiID")))              '顧問先コード
                            CorpMsg.Append("　")
                            CorpMsg.Append(NullReplace.NStr(linkCorp("KomonsakiName")))             '顧問先名称
                            CorpMsg.Append(vbCrLf)
                        Next

                        If UIUtil.ShowMessage(Me.UserContext, "Cmm_Con_MLS_ChangeLink", "1", "企業", "2", "顧問先", "3", CorpMsg.ToString()) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    Else
                        shtMeetingUserInfoList.Rows(CInt(ArrSctRowCorp(0))).BackColor = Color.FromArgb(204, 255, 255)
                        If CInt(ArrSctRowCorp(0)) = shtMeetingUserInfoList.ActivePosition.Row Then
                            bkBackColor = shtMeetingUserInfoList.Rows(CInt(ArrSctRowCorp(0))).BackColor
                        End If
                    End If

                    ' Clears the company's previous client. It looks first among the visible rows;
                    ' if no visible row holds the code by the last row, the first ListDS row with
                    ' that code, which may be filtered out of view, is cleared directly. The
                    ' selected client cannot match here, because the same-company case already
                    ' returned.
                    For i = 0 To shtLinkSetteiList.MaxRows() - 1                '顧問先リスト色初期化
                        If NullReplace.NStr(shtLinkSetteiList(2, i).Text).Equals(CorpCode) Then
                            SetNewLinkListDS(i, "", "")
                            Exit For
                        Else
                            If i = shtLinkSetteiList.MaxRows() - 1 Then
                                CorpListFilter = "CorporateID = '" & Replace(CorpCode, "'", "''") & "'"
                                If ListDS.Tables(0).Select(CorpListFilter).Length() > 0 Then
                                    ListDS.Tables(0).Select(CorpListFilter)(0).Item("CorporateName") = ""
                                    ListDS.Tables(0).Select(CorpListFilter)(0).Item("CorporateID") = ""
                                End If
                            End If
                        End If
                    Next
                    ' Whitens the company the selected client held before. Column 2 is read here,
                    ' before SetNewLinkListDS overwrites it.
                    Call DelMeetingUserInfoList(NullReplace.NStr(shtLinkSetteiList(2, CInt(ArrSctRowKomonsaki(0))).Text))    '集い企業リスト初期化処理

                Case 1                                      '顧問先リスト解除
                    ' Releasing a client that has no link does nothing.
                    If NullReplace.NStr(shtLinkSetteiList(2, CInt(ArrSctRowKomonsaki(0))).Text).Length <= 0 Then
                        Exit Sub
                    End If
                    CorpCode = ""
                    CorpName = ""
                    ' The released company's row turns white so that it no longer reads as linked.
                    Call DelMeetingUserInfoList(NullReplace.NStr(shtLinkSetteiList(2, CInt(ArrSctRowKomonsaki(0))).Text))    '集い企業リスト初期化処理
            End Select

            ' Writes the new pair, or empty strings in mode 1, to both ListDS and the client sheet
            ' row.
            Call SetNewLinkListDS(CInt(ArrSctRowKomonsaki(0)), CorpCode, CorpName)                 'データセット設定処理

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Fatal, ex.ToString())
            Throw ex
        Finally
            shtMeetingUserInfoList.Controller.InitCell()            'セル位置初期化
            shtMeetingUserInfoList.Redraw = True                    '再描画
            shtLinkSetteiList.Controller.InitCell()                 'セル位置初期化
            shtLinkSetteiList.Redraw = True                         '再描画
        End Try

    End Sub

    '***************************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　集い企業色の設定処理
    '**　処理説明：　集い企業リスト集い企業連携済色の初期処理
    '***************************************************************
    Private Sub DelMeetingUserInfoList(ByVal ArgCorpID As String)

        ' Paints the first company row whose code equals ArgCorpID white. bkBackColor is updated
        ' only when that row is active, so that leaving the cell repaints it white instead of
        ' cyan.
        Dim Rowi As Integer

        For Rowi = 0 To shtMeetingUserInfoList.MaxRows() - 1
            If NullReplace.NStr(shtMeetingUserInfoList(0, Rowi).Text).Equals(ArgCorpID) Then
                shtMeetingUserInfoList.Rows(Rowi).BackColor = Color.White
                If shtMeetingUserInfoList.ActivePosition.Row() <> Rowi Then
                    Exit For
                End If
                bkBackColor = shtMeetingUserInfoList.Rows(Rowi).BackColor
                Exit For
            End If
        Next
    End Sub
    '***************************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　データセットに連携した集い企業情報を設定する
    '***************************************************************
    Private Sub SetNewLinkListDS(ByVal ArgSctRow As Integer, ByVal ArgCorpID As String, ByVal ArgCorpName As String)
        ' Finds the ListDS row through the client ID in sheet column 0, with quotes doubled for
        ' the filter. That ID must exist in ListDS, because indexing an empty Select result
        ' throws.
        Dim KomonSakiFilter As String = ""
        KomonSakiFilter = "KomonsakiID = '" & Replace(shtLinkSetteiList(0, ArgSctRow).Text, "'", "''") & "'"

        ListDS.Tables(0).Select(KomonSakiFilter)(0).Item("CorporateID") = ArgCorpID
        ListDS.Tables(0).Select(KomonSakiFilter)(0).Item("CorporateName") = ArgCorpName
        ' The sheet cells are updated too, so the display matches ListDS without a rebuild.
        shtLinkSetteiList(2, ArgSctRow).Text = ArgCorpID
        shtLinkSetteiList(3, ArgSctRow).Text = ArgCorpName
    End Sub

    '***************************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　選択されたシートの選択行を取得
    '***************************************************************
    Private Function GetSheetListSctRow(ByVal ArgSheet As Framework.UI.JalnorexSheetEx) As String()

        ' Converts each row block's Expression, given one-based as "first:last", into zero-based
        ' indices held as strings: "3:5" gives "2", "3", "4". Returns Nothing when there are no
        ' row blocks.
        Dim i As Integer = 0
        Dim ArrRowList() As String = Nothing

        Dim rangeLista As GrapeCity.Win.ElTabelle.Range() = ArgSheet.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Rows)
        If rangeLista.Length = 0 Then                '行の選択がなく、セルが選択されている場合
            Return Nothing
        End If

        For Each rangeItem As GrapeCity.Win.ElTabelle.Range In rangeLista   '選択した行数を取得
            Dim ranges As String() = Split(rangeItem.Expression, ":")
            For j As Integer = CInt(ranges(0)) - 1 To CInt(ranges(1)) - 1
                ' The array grows by one element per selected row.
                ReDim Preserve ArrRowList(i)
                ArrRowList(i) = CStr(j)
                i = i + 1
            Next
        Next
        GetSheetListSctRow = ArrRowList
    End Function

    '****************************************************
    '**　処理区分：　内部処理
    '**　処理名称：　一覧データマージ(デリート)処理
    '**　処理説明：　一覧データのマージ(デリート)処理
    '****************************************************
    Private Sub MergeListDS()
        ' Keeps in ListDS only the rows whose CorporateID differs from the snapshot row at the
        ' same index. Unchanged rows are deleted, so the update receives only edits.
        If ListDS Is Nothing Then
            Exit Sub
        End If
        If ListDS.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If
        Dim rowws As DataRow
        Dim rows As DataRow

        ' Rows built by MakeListDS are in the Added state, and Delete removes an Added row from
        ' the table at once. Walking from the end keeps the lower indices lined up with
        ' ListDSInit.
        For i As Integer = ListDS.Tables(0).Rows.Count - 1 To 0 Step -1
            rowws = ListDSInit.Tables(0).Rows(i) 'マージ設定
            rows = ListDS.Tables(0).Rows(i)
            If NullReplace.NStr(rowws.Item("CorporateID")) = NullReplace.NStr(rows.Item("CorporateID")) Then
                ListDS.Tables(0).Rows(i).Delete()
            End If
        Next
    End Sub
#End Region

#Region "セルエンタリングイベント"

    ''' <summary>
    ''' 顧問先シートのEnteringCellイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtLinkSetteiList_EnteringCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.EnteringCellEventArgs) Handles shtLinkSetteiList.EnteringCell

        ' The cell being left, taken from ActivePosition before the move, gets a white background,
        ' black text and a hairline border.
        Dim blLine As New GrapeCity.Win.ElTabelle.BorderLine

        blLine.Color = System.Drawing.Color.Black
        blLine.LineStyle = GrapeCity.Win.ElTabelle.BorderLineStyle.Hair

        shtLinkSetteiList(shtLinkSetteiList.ActivePosition.Column, shtLinkSetteiList.ActivePosition.Row).BackColor = Color.White
        shtLinkSetteiList(shtLinkSetteiList.ActivePosition.Column, shtLinkSetteiList.ActivePosition.Row).ForeColor = Color.Black
        shtLinkSetteiList(shtLinkSetteiList.ActivePosition.Column, shtLinkSetteiList.ActivePosition.Row).SetBorder(blLine, GrapeCity.Win.ElTabelle.Borders.All)
    End Sub

    ''' <summary>
    ''' 集い企業情報シートのEnteringCellイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtMeetingUserInfoList_EnteringCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.EnteringCellEventArgs) Handles shtMeetingUserInfoList.EnteringCell

        Dim blLine As New GrapeCity.Win.ElTabelle.BorderLine

        blLine.Color = System.Drawing.Color.Black
        blLine.LineStyle = GrapeCity.Win.ElTabelle.BorderLineStyle.Hair

        ' Restores the cell being left with the saved color rather than white, so linked rows keep
        ' their cyan. The color of the cell being entered is saved last, for the next move.
        shtMeetingUserInfoList(shtMeetingUserInfoList.ActivePosition.Column, shtMeetingUserInfoList.ActivePosition.Row).BackColor = bkBackColor
        shtMeetingUserInfoList(shtMeetingUserInfoList.ActivePosition.Column, shtMeetingUserInfoList.ActivePosition.Row).ForeColor = Color.Black
        shtMeetingUserInfoList(shtMeetingUserInfoList.ActivePosition.Column, shtMeetingUserInfoList.ActivePosition.Row).SetBorder(blLine, GrapeCity.Win.ElTabelle.Borders.All)
        bkBackColor = shtMeetingUserInfoList(e.NewPosition.Column, e.NewPosition.Row).BackColor
    End Sub

#End Region

#Region "Progress"

    ' -------------------------------------------------------------------------
    '   FUNCTION    : ShowProgress
    '   PARAMETER   : None  
    '   RETURN CODE : -
    '       
    '   ~Function content~
    '   Process to show progress dialog
    ' -------------------------------------------------------------------------
    Private Sub ShowProgress()
        ' initialize progress dialog
        If myProgress Is Nothing Then
            ' Created on first use and reused afterwards.
            myProgress = New JalnorexProgressDialog()
            myProgress.Title = "表示"
            myProgress.Message = "集い連携設定の表示処理中..."
            myProgress.UseTimer = False
            myProgress.UseWaitMessage = True
            myProgress.TextVisible = False
            myProgress.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Default
            myProgress.NotClosedSleep = True
        End If

        ' Display dialog
        myProgress.Show(Me)
    End Sub

    ' -------------------------------------------------------------------------
    '   FUNCTION    : CloseProgress
    '   PARAMETER   : None  
    '   RETURN CODE : -
    '       
    '   ~Function content~
    '   Process to close progress dialog
    ' -------------------------------------------------------------------------
    Private Sub CloseProgress()
        ' close the dialog
        If Not myProgress Is Nothing Then
            ' Does nothing if the dialog was never created. Load can call it twice on one path:
            ' once before an error message and again in Finally.
            myProgress.Close()
        End If
    End Sub

#End Region

End Class
