' Runs a tree-driven wizard that registers a new user or updates an existing one, together with
' that user's Komonsaki, subsystem and function permissions and an optional Windows account. On
' Load it reads environment flags, loads the user record and the three permission DataSets through
' gateway classes, snapshots their pre-edit state, and registers one tree node per page. The pages
' share the form's properties and DataSets, so every page edits the same objects. On Closing it
' validates and saves the current page and checks the Windows account through WMI queries and
' regex rules. It then persists everything with one SetData call, optionally creates the Windows
' account, and logs permission changes by comparing the snapshots with the edited data.
Imports System.Management
Imports System.Text.RegularExpressions

Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway

Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' ユーザ登録ウィザード
''' </summary>
''' <remarks></remarks>
<ClassVersionAttribute("11.2.2")> _
Public Class frmCmmUserEntryWizard

#Region "　定数　"
    ''' <summary>
    ''' Table and column names used to index the DataSets returned by the permission gateways;
    ''' SubSystemIDColumn also builds the row filter that GetData uses to look up remaining license
    ''' counts.
    ''' </summary>
    Friend Const SubSystemTableName As String = "SubSystemPermission"
    Friend Const SubSystemIDColumn As String = "SubSystemID"
    Friend Const SubSystemNameColumn As String = "SubSystemName"


    ''' <summary>
    ''' Of these subsystem columns, only LicenseCountNokoriColumn is referenced in this class, where
    ''' GetData overwrites it with the value from the separate remaining-license query.
    ''' </summary>
    Friend Const LicenseInfoColumn As String = "LicenseInfo"
    Friend Const LicenseCountAllColumn As String = "LicenseCountAll"
    Friend Const LicenseCountNokoriColumn As String = "LicenseCountNokori"
    Friend Const TrialflgColumn As String = "Trialflg"

    ''' <summary>
    ''' Table name looked up in both the current and the snapshot Komonsaki DataSets by
    ''' MyNumberRirekiEntry, so both must contain a table of this name.
    ''' </summary>
    Friend Const KomonsakiTableName As String = "KomonsakiPermission"

    ''' <summary>
    ''' MyNumberRirekiEntry compares FuncIDColumn against Con_MyNumberFuncID to pick the single
    ''' function row whose permission changes are logged.
    ''' </summary>
    Friend Const FuncTableName As String = "FuncPermission"
    Friend Const FuncIDColumn As String = "FuncID"


#End Region

#Region " 宣言 "

    ''' <summary>
    ''' Chooses between update and new registration. It drives the MotoUserID value, whether Windows
    ''' fields are restored or cleared at close, and the insert flag passed to SetData (Not
    ''' IsUpdate).
    ''' </summary>
    Private m_Update As Boolean
    Private m_KomonsakiLicense As Integer
    Private m_KomonsakiRemainedLicense As Integer
    Private m_KomonsakiKeiyakuKikan As DateTime
    ''' <summary>
    ''' Key used by GetData for every gateway lookup; the UserID setter stores a single space in
    ''' place of an empty string.
    ''' </summary>
    Private m_UserID As String
    Private m_RemoteStatus As Boolean
    Private m_CloudStatus As Boolean
    Private m_ServerStatus As Boolean
    Private m_AdminGroupStatus As Boolean

    ''' <summary>
    ''' m_UserSetteiData is the record the pages edit; m_BeforeUserSetteiData is a field-by-field
    ''' copy taken in GetData, so later edits do not reach it and MyNumberRirekiEntry can compare
    ''' before and after flags.
    ''' </summary>
    Private m_UserSetteiData As UserSetteiData
    Private m_BeforeUserSetteiData As UserSetteiData

    ''' <summary>
    ''' Permission DataSets shared with the wizard pages through Friend properties; SetData persists
    ''' the three editable sets as they are at close.
    ''' </summary>
    Private m_SubSystemPermission As DataSet
    Private m_SubSystemPermissionRemainedLicense As CmmSubSystemPermissionData
    Private m_KomonsakiPermission As DataSet
    Private m_FuncPermission As DataSet

    ''' <summary>
    ''' Deep copies of the Komonsaki and function DataSets taken right after loading, used only as
    ''' the before side when logging permission changes.
    ''' </summary>
    Private m_BeforeKomonsakiPermission As DataSet
    Private m_BeforeFuncPermission As DataSet

    ''' <summary>
    ''' Created lazily by ManagementObjectData and reused for every WMI lookup; each lookup
    ''' overwrites its query string before calling Get.
    ''' </summary>
    Private m_mngSearch As ManagementObjectSearcher

    ''' <summary>
    ''' Filled from WMI only when an existing remote server user with a Windows account is loaded;
    ''' otherwise it stays empty until a page assigns it, and an empty value fails the full-name
    ''' check at close.
    ''' </summary>
    Private m_WindowsAccountFullName As String = String.Empty
    ''' <summary>
    ''' Read in Closing to choose between checking and creating the Windows account, and clearing or
    ''' restoring the account fields.
    ''' </summary>
    Private m_IsNeedWindowsAccountRegist As Boolean = False

    ''' <summary>
    ''' Account and password as loaded, captured before any page edits them, so Closing can put them
    ''' back during an update when no Windows account registration is needed.
    ''' </summary>
    Private m_WindowsAccountBeforeChange As String = String.Empty
    Private m_WindowsPasswordBeforeChange As String = String.Empty

    Private m_WinUserPageOpen As Boolean

    ''' <summary>
    ''' Loaded last in GetData from the login context.
    ''' </summary>
    Private m_LoginUserInfo As DataSet

    ''' <summary>
    ''' User kind as it was at load time (False for a new user); Closing compares it with
    ''' UserInfoData.KomonsakiUserKbn to detect a kind change on a remote station.
    ''' </summary>
    Private m_IsKomonsakiUser As Boolean

#End Region

#Region "　定数　"
    ''' <summary>マイナンバー使用機能ID</summary>
    Public Const Con_MyNumberFuncID As String = "MyNumber"

#End Region

#Region " コンストラクタ "

    ''' <summary>ローカル種別区分</summary>
    ''' <remarks></remarks>
    Private localType As FwkConst.LocalType = RegUtil.GetSettingString("LocalType", "SystemInfo")

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Only the designer controls are built here; data loading waits for Load, so a caller must
        ' set IsUpdate and UserID between construction and showing the form.
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

#Region "Property"

    ''' <summary>
    ''' GetData reads this during Load, so it must be set before the form is shown; changing it
    ''' later does not reload the data.
    ''' </summary>
    Public Property IsUpdate() As Boolean
        Get
            Return m_Update
        End Get
        Set(ByVal Value As Boolean)
            m_Update = Value
        End Set
    End Property

    Public Property KomonsakiLicense() As Integer
        Get
            Return m_KomonsakiLicense
        End Get
        Set(ByVal Value As Integer)
            m_KomonsakiLicense = Value
        End Set
    End Property

    Public Property KomonsakiRemainedLicense() As Integer
        Get
            Return m_KomonsakiRemainedLicense
        End Get
        Set(ByVal Value As Integer)
            m_KomonsakiRemainedLicense = Value
        End Set
    End Property

    Public Property KomonsakiKeiyakuKikan() As DateTime
        Get
            Return m_KomonsakiKeiyakuKikan
        End Get
        Set(ByVal Value As DateTime)
            m_KomonsakiKeiyakuKikan = Value
        End Set
    End Property

    Public Property UserID() As String
        Get
            Return m_UserID
        End Get
        Set(ByVal Value As String)
            ' IIf maps an empty string to a single space before it is stored; for example ""
            ' becomes " " and "u01" stays "u01", while Nothing is not equal to String.Empty and is
            ' stored unchanged.
            m_UserID = IIf(String.Empty.Equals(Value), " ", Value)
        End Set
    End Property


    Public Property WindowsAccount() As String
        Get
            ' Reads through UserInfoData, so it needs GetData to have run; before that,
            ' m_UserSetteiData is Nothing and the access raises NullReferenceException. A Nothing
            ' account is reported as an empty string.
            If UserInfoData.WindowsAccount Is Nothing Then
                Return String.Empty
            End If
            Return UserInfoData.WindowsAccount
        End Get
        Set(ByVal Value As String)
            UserInfoData.WindowsAccount = Value
        End Set
    End Property

    Public Property WindowsPassword() As String
        Get
            ' Same rule as WindowsAccount: Nothing is reported as an empty string, and the
            ' property needs UserInfoData to be loaded.
            If UserInfoData.WindowsPassword Is Nothing Then
                Return String.Empty
            End If
            Return UserInfoData.WindowsPassword
        End Get
        Set(ByVal Value As String)
            UserInfoData.WindowsPassword = Value
        End Set
    End Property

    Public Property WindowsAccountFullName() As String
        Get
            Return m_WindowsAccountFullName
        End Get
        Set(ByVal Value As String)
            m_WindowsAccountFullName = Value
        End Set
    End Property

    Public Property WindowsAccountBeforeChange() As String
        Get
            Return m_WindowsAccountBeforeChange
        End Get
        Set(ByVal Value As String)
            m_WindowsAccountBeforeChange = Value
        End Set
    End Property

    Public Property WindowsPasswordBeforeChange() As String
        Get
            Return m_WindowsPasswordBeforeChange
        End Get
        Set(ByVal Value As String)
            m_WindowsPasswordBeforeChange = Value
        End Set
    End Property


    Public Property IsNeedWindowsAccountRegist() As Boolean
        Get
            Return m_IsNeedWindowsAccountRegist
        End Get
        Set(ByVal Value As Boolean)
            m_IsNeedWindowsAccountRegist = Value
        End Set
    End Property

    ''' <summary>
    ''' リモートステーション区分
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property IsRemote() As Boolean
        Get
            Return m_RemoteStatus
        End Get
        Set(ByVal value As Boolean)
            m_RemoteStatus = value
        End Set
    End Property

    ''' <summary>
    ''' クラウド区分
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property IsCloud() As Boolean
        Get
            Return m_CloudStatus
        End Get
        Set(ByVal value As Boolean)
            m_CloudStatus = value
        End Set
    End Property

    ''' <summary>
    ''' サーバ区分。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property IsServer() As Boolean
        Get
            Return m_ServerStatus
        End Get
        Set(ByVal value As Boolean)
            m_ServerStatus = value
        End Set
    End Property

    ''' <summary>
    ''' 管理者権限かどうか。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property IsAdminGroup() As Boolean
        Get
            Return m_AdminGroupStatus
        End Get
        Set(ByVal value As Boolean)
            m_AdminGroupStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Replaced by the gateway result in GetData; the pages and SetData work on this instance.
    ''' </summary>
    Friend Property UserInfoData() As UserSetteiData
        Get
            Return m_UserSetteiData
        End Get
        Set(ByVal value As UserSetteiData)
            m_UserSetteiData = value
        End Set
    End Property

    Friend Property SubSystemPermissionData() As DataSet
        Get
            Return m_SubSystemPermission
        End Get
        Set(ByVal value As DataSet)
            m_SubSystemPermission = value
        End Set
    End Property

    ''' <summary>
    ''' 残ライセンス数データセットアクセサー。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property SubSystemPermissionRemainedLicenseData() As CmmSubSystemPermissionData
        Get
            ' Only GetData assigns the backing field, from a separate query whose counts are
            ' copied into SubSystemPermissionData.
            Return m_SubSystemPermissionRemainedLicense
        End Get
    End Property

    Friend Property KomonsakiPermissionData() As DataSet
        Get
            Return m_KomonsakiPermission
        End Get
        Set(ByVal value As DataSet)
            m_KomonsakiPermission = value
        End Set
    End Property

    Friend Property FuncPermissionData() As DataSet
        Get
            Return m_FuncPermission
        End Get
        Set(ByVal value As DataSet)
            m_FuncPermission = value
        End Set
    End Property

    Friend Property ManagementObjectData() As ManagementObjectSearcher
        Get
            ' Creates a searcher on first access, so the WMI helpers need no setup; the setter can
            ' replace it.
            If m_mngSearch Is Nothing Then
                m_mngSearch = New ManagementObjectSearcher
            End If
            Return m_mngSearch
        End Get
        Set(ByVal value As ManagementObjectSearcher)
            m_mngSearch = value
        End Set
    End Property

    Friend Property IsWinUserPageOpen() As Boolean
        Get
            Return m_WinUserPageOpen
        End Get
        Set(ByVal value As Boolean)
            m_WinUserPageOpen = value
        End Set
    End Property

    Public Property LoginUserInfo() As DataSet
        Get
            Return m_LoginUserInfo
        End Get
        Set(ByVal value As DataSet)
            m_LoginUserInfo = value
        End Set
    End Property

    Friend Property IsKomonsakiUser() As Boolean
        Get
            Return m_IsKomonsakiUser
        End Get
        Set(ByVal value As Boolean)
            m_IsKomonsakiUser = value
        End Set
    End Property
#End Region

#Region " フォームのイベント "

    ''' <summary>
    ''' Formロードの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmUserEntryWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Order matters here: the flags are set first because GetData reads IsRemote and IsServer
        ' and SetNode reads IsCloud and IsRemote. GetData must finish before SetNode and
        ' CreateInstance, because the pages use the loaded data. Any exception shows an error
        ' message and closes the form.
        Try
            ' リモートステーション区分
            IsRemote = IIf("1".Equals(AccessController.Instance.GetRemoteKbn(UserContext)), _
                        True, _
                        False _
                       )
            ' クラウド区分
            IsCloud = AccessController.Instance.isCloud()
            ' サーバ区分
            IsServer = IIf("1".Equals(RegUtil.GetSettingString("LocalType", "SystemInfo")), _
                        True, _
                        False _
                       )
            ' 管理者権限かどうか
            IsAdminGroup = AccessController.Instance.IsAdminGroup(UserContext)
            ' データセットのデータの設定
            GetData()

            'ノードの登録
            Call SetNode()
            ' Inherited call, made only after every node has been registered by SetNode.
            CreateInstance()

            ' 画面タイトルの設定
            If AccessController.Instance.GetRemoteKbn(UserContext) = "1" Then
                ' The title uses the same remote check that set IsRemote, queried again from
                ' AccessController.
                Me.Text = "e-PAPリモートステーション ユーザ登録ウィザード"
                Me.uclBaseHeader.FormTitle = "e-PAPリモートステーション ユーザ登録ウィザード"
                Me.uclBaseHeader.GyomuName = "e-PAPリモートステーション ユーザ登録ウィザード"
            Else
                Me.Text = "e-PAPユーザ登録ウィザード"
                Me.uclBaseHeader.FormTitle = "e-PAPユーザ登録ウィザード"
                Me.uclBaseHeader.GyomuName = "e-PAPユーザ登録ウィザード"
            End If


        Catch ex As Exception
            ' Reports the failure with the exception, then calls CloseMe.
            UIUtil.ShowErrorMessage("Load時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            'システム例外が発生した旨を通知し、フォームを閉じる。
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' F10クリック時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmCmmUserEntryWizard_F10KeyDown() Handles MyBase.F10KeyDown

        ' F10 moves focus to the current page's control named btnAffirmation; if the page has no
        ' such control, nothing happens.
        Try
            Dim ctl As JalnorexButton

            ctl = UIUtil.FindControl(CurrentPage, "btnAffirmation")
            If ctl IsNot Nothing Then
                ctl.Focus()
            End If

            ctl = Nothing

        Catch ex As Exception
            UIUtil.ShowErrorMessage("F10押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    ''' <summary>
    ''' F12処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmCmmUserEntryWizard_F12KeyDown() Handles MyBase.F12KeyDown

        ' F12 only requests a close; validation and saving all happen in the Closing handler.
        Try
            '閉じる
            CloseMe()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("F12押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

#End Region

#Region " フォームを閉じる時の処理 "

    ''' <summary>
    ''' フォームを閉じる時の処理を記述します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmCmmUserEntryWizard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles MyBase.Closing

        ' Save path: confirm, validate and save the current page, check the Windows account rules,
        ' persist with SetData, create the Windows account if needed, log permission changes, then
        ' set DialogResult OK. Setting e.Cancel at any check keeps the form open.
        Try
            Dim r As DialogResult

            Dim frmCmmUserEntryWizardUserPage As frmCmmUserEntryWizardUserPage
            Dim frmCmmUserEntryWizardKomonsakiPage As frmCmmUserEntryWizardKomonsakiPage
            Dim frmCmmUserEntryWizardSubSytemPage As frmCmmUserEntryWizardSubSytemPage
            Dim frmCmmUserEntryWizardFuncPage As frmCmmUserEntryWizardFuncPage
            Dim frmCmmUserEntryWizardWinUserPage As frmCmmUserEntryWizardWinUserPage

            '閉じる時のチェックを実行する？
            r = UIUtil.ShowMessage(UserContext, _
                                    "Cmm_User_AtClose", _
                                    "", "", "", "", "", "" _
                                    )

            ' Cancel keeps the form open. No closes with DialogResult Cancel and skips every check
            ' and the save. Any other answer continues into validation and saving.
            If r = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf r = Windows.Forms.DialogResult.No Then
                '閉じる時のチェックを実行しない
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If


            ' Dispatches on CurrentPage.Name compared with the page type names, which is how
            ' SetNode registered the pages, so only the page shown at close is validated and saved
            ' here. A page that matches none of these names throws into the Catch below.
            Select Case CurrentPage.Name
                Case GetType(frmCmmUserEntryWizardUserPage).Name
                    frmCmmUserEntryWizardUserPage = CType(CurrentPage, frmCmmUserEntryWizardUserPage)

                    ' A failed Validate cancels the close, leaving the user on the same page to
                    ' correct the input.
                    If Not frmCmmUserEntryWizardUserPage.Validate Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    frmCmmUserEntryWizardUserPage.SavePageData()

                Case GetType(frmCmmUserEntryWizardKomonsakiPage).Name
                    frmCmmUserEntryWizardKomonsakiPage = CType(CurrentPage, frmCmmUserEntryWizardKomonsakiPage)

                    If Not frmCmmUserEntryWizardKomonsakiPage.Validate Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    frmCmmUserEntryWizardKomonsakiPage.SavePageData()


                Case GetType(frmCmmUserEntryWizardSubSytemPage).Name
                    frmCmmUserEntryWizardSubSytemPage = CType(CurrentPage, frmCmmUserEntryWizardSubSytemPage)

                    If Not frmCmmUserEntryWizardSubSytemPage.Validate Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    frmCmmUserEntryWizardSubSytemPage.SavePageData()


                Case GetType(frmCmmUserEntryWizardFuncPage).Name
                    frmCmmUserEntryWizardFuncPage = CType(CurrentPage, frmCmmUserEntryWizardFuncPage)
                    If Not frmCmmUserEntryWizardFuncPage.Validate Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    frmCmmUserEntryWizardFuncPage.SavePageData()

                Case GetType(frmCmmUserEntryWizardWinUserPage).Name
                    frmCmmUserEntryWizardWinUserPage = CType(CurrentPage, frmCmmUserEntryWizardWinUserPage)

                    If Not frmCmmUserEntryWizardWinUserPage.Validate Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    frmCmmUserEntryWizardWinUserPage.SavePageData()

                Case Else
                    Throw New ApplicationException("想定外のクラス")

            End Select


            ' When a Windows account must be registered, its name and password are checked.
            ' Otherwise the account fields are cleared or restored so that SetData never receives
            ' edits for an account that will not be created.
            If IsNeedWindowsAccountRegist Then
                'Windowsユーザ名追加ページが表示されている場合

                ' 既存のWindowsユーザ名かどうか
                If (IsExistsWindowsAccount(WindowsAccount)) AndAlso UIUtil.ShowMessage(UserContext, _
                                                                                      "Cmm_User_RegisteredWinAccount", _
                                                                                      "", "", "", "", "", "" _
                                                                                      ) = Windows.Forms.DialogResult.No Then
                    ' Only an existing account prompts: AndAlso skips the message when WMI finds
                    ' no match. Answering No cancels the close and switches to the WinUser node.
                    ' Answering Yes continues, and AddWindowsAccount later receives True for the
                    ' existing account.
                    e.Cancel = True
                    treeActiveControl("WinUser")
                    Exit Sub
                End If

                ' 登録時のみ入力チェック
                If Not IsUpdate Then

                    ' 管理者権限があり、サーバかつリモートステーションの場合に入力ルールのチェックを行う
                    If IsAdminGroup AndAlso IsServer AndAlso IsRemote Then
                        ' ユーザ名のチェック
                        If Not Me.IsValidWindowsUserNameString(WindowsAccount) Then
                            ' The three checks run one after another without early exit, so
                            ' e.Cancel collects every failure before the page is shown once.
                            e.Cancel = True
                        End If

                        ' フルネームのチェック
                        If String.Empty.Equals(WindowsAccountFullName) Then
                            e.Cancel = True
                        End If

                        ' パスワードのチェック
                        If Not Me.IsValidWindowsUserPassword(WindowsAccount, WindowsAccountFullName, WindowsPassword) Then
                            e.Cancel = True
                        End If

                        ' エラーがある場合はWindowsユーザページを表示する
                        If e.Cancel Then
                            ' treeActiveControl must make the WinUser page current, because the
                            ' CType below assumes it. The thread then sleeps 500 ms on the UI
                            ' thread before the page's Validate runs to show the errors.
                            treeActiveControl("WinUser")
                            System.Threading.Thread.Sleep(500)
                            CType(CurrentPage, frmCmmUserEntryWizardWinUserPage).Validate()
                            Exit Sub
                        End If
                    End If
                End If

            ElseIf Not IsNeedWindowsAccountRegist Then
                'Windowsユーザ名追加ページが非表示の場合

                If Not IsUpdate Then
                    'Windows名とパスワードをクリア
                    WindowsAccount = String.Empty
                    ' On a new registration both fields are emptied, so SetData stores no Windows
                    ' credentials when the page was not needed.
                    WindowsPassword = String.Empty
                Else
                    'Windows名とパスワードをもとに戻す
                    WindowsAccount = WindowsAccountBeforeChange
                    ' On an update the values captured in GetData are put back, so edits made on
                    ' the Windows page do not reach SetData.
                    WindowsPassword = WindowsPasswordBeforeChange
                End If

                'ユーザ種別が変更された場合、エラー
                If IsRemote Then
                    ' Runs after the restore above, so the non-empty test uses the account as
                    ' loaded. For example, an updated remote user that already had an account and
                    ' whose kind flag changed gets the message and is sent back to the WinUser
                    ' page.
                    If (UserInfoData.KomonsakiUserKbn <> IsKomonsakiUser) AndAlso IsUpdate _
                      AndAlso Not String.Empty.Equals(WindowsAccount) Then 'アカウントを持っていない場合エラーにしない

                        Call UIUtil.ShowMessage(UserContext, _
                                                 "Cmm_User_ChangeUserKind", _
                                                 "", "", "", "", "", "" _
                                                )

                        e.Cancel = True
                        treeActiveControl("WinUser")
                        Exit Sub
                    End If
                End If

            End If


            Dim daoData As CmmUserEntryWizardBusinessLogicGW

            daoData = New CmmUserEntryWizardBusinessLogicGW

            ' The second argument is True for a new registration. The user and permissions are
            ' stored before the Windows account is created, so a failure in AddWindowsAccount
            ' still leaves this data saved and is reported by the Catch.
            daoData.SetData(UserContext, Not IsUpdate, UserInfoData, SubSystemPermissionData, KomonsakiPermissionData, _
                            FuncPermissionData)

            daoData = Nothing

            'Windowsユーザ名追加ページが表示されている場合
            If IsNeedWindowsAccountRegist Then
                'Windowsユーザ名をWindowsに登録
                CommonUIUtil.AddWindowsAccount(IsExistsWindowsAccount(WindowsAccount), WindowsAccount, WindowsPassword, WindowsAccountFullName, _
                                               Not UserInfoData.KomonsakiUserKbn)
            End If

            ' Logging runs only after a successful save; DialogResult OK is set last, so an
            ' exception in any earlier step leaves it unset.
            MyNumberRirekiEntry()

            Me.DialogResult = Windows.Forms.DialogResult.OK


        Catch ex As Exception
            UIUtil.ShowErrorMessage("Closing時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    ''' <summary>
    ''' マイナンバー業務のログ登録
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MyNumberRirekiEntry()

        ' Writes two groups of log entries, Komonsaki permissions and then the Con_MyNumberFuncID
        ' function permission. Each group is sent in one LogRegist call only if it has entries.
        ' Permission cells are read from the column named after m_UserSetteiData.UserID, so each
        ' permission table needs a column for that ID.
        Dim fwkMyNumberUtilLogicGW As New FwkMyNumberUtilLogicGW
        Dim daoBeforeKomonsaki As DataTable = m_BeforeKomonsakiPermission.Tables(KomonsakiTableName)
        Dim daoNewKomonssaki As DataTable = KomonsakiPermissionData.Tables(KomonsakiTableName)
        Dim daoBeforeFunc As DataTable = m_BeforeFuncPermission.Tables(FuncTableName)
        Dim daoNewFunc As DataTable = FuncPermissionData.Tables(FuncTableName)


        ' allflgBefore means there is no usable before state: the snapshot's KomonsakiAll first
        ' row has a blank UserID, or the user ID was changed. In that case the whole current state
        ' is logged as newly set.
        Dim allflgBefore As Boolean = False

        ' マイナンバー業務のログ追加＜顧問先使用権限＞
        If NStr(m_BeforeKomonsakiPermission.Tables("KomonsakiAll").Rows(0).Item("UserID")).Trim = "" Then
            '前がない
            allflgBefore = True
        ElseIf Me.UserInfoData.MotoUserID <> Me.UserInfoData.UserID Then
            ' A renamed user, for example MotoUserID "u01" with UserID "u02", is logged like a new
            ' grant. A new registration also lands here unless its UserID is empty, because
            ' GetData sets MotoUserID to an empty string.
            allflgBefore = True
        End If

        Dim daoNumberKLogInputData As New CmmNumberLogInfoCollection
        If allflgBefore Then
            ' All-Komonsaki permission produces one "all" entry with empty IDs; otherwise each row
            ' whose user column is True produces a set entry with that row's ID and name.
            If UserInfoData.KomonsakiPermissionFlg Then
                '　後 顧問先権限＝すべて使用
                daoNumberKLogInputData.Add(setMyNumberKLogData(String.Empty, String.Empty, True, True))
            Else
                '　後 顧問先権限＝個別
                For rowindex As Integer = 0 To daoNewKomonssaki.Rows.Count - 1
                    Dim dr As DataRow = daoNewKomonssaki.Rows(rowindex)
                    If NBool(dr(m_UserSetteiData.UserID)) Then
                        daoNumberKLogInputData.Add(setMyNumberKLogData(NStr(dr("KomonsakiID")), NStr(dr("KomonsakiName")), True, False))
                    End If
                    dr = Nothing
                Next
            End If
            If daoNumberKLogInputData.Count > 0 Then
                fwkMyNumberUtilLogicGW.LogRegist(UserContext, daoNumberKLogInputData)
            End If
        Else
            ' Of the four before/after combinations, three log something. Off to on gives one
            ' "all" set entry. On to off logs every current row with its own value as set or
            ' unset. Off to off logs per-row differences. On to on logs nothing.
            If Not m_BeforeUserSetteiData.KomonsakiPermissionFlg AndAlso UserInfoData.KomonsakiPermissionFlg Then
                '　変更前 顧問先権限なし、 & 後 顧問先権限あり
                daoNumberKLogInputData.Add(setMyNumberKLogData(String.Empty, String.Empty, True, True))
            ElseIf m_BeforeUserSetteiData.KomonsakiPermissionFlg AndAlso Not UserInfoData.KomonsakiPermissionFlg Then
                '　変更前 顧問先権限あり、 & 後 顧問先権限なし
                For rowindex As Integer = 0 To daoNewKomonssaki.Rows.Count - 1
                    daoNumberKLogInputData.Add(setMyNumberKLogData(NStr(daoNewKomonssaki.Rows(rowindex)("KomonsakiID")), NStr(daoNewKomonssaki.Rows(rowindex)("KomonsakiName")), NBool(daoNewKomonssaki.Rows(rowindex)(m_UserSetteiData.UserID)), False))
                Next
            ElseIf Not m_BeforeUserSetteiData.KomonsakiPermissionFlg AndAlso Not UserInfoData.KomonsakiPermissionFlg Then
                '　変更前 顧問先権限なし、 & 後 顧問先なし
                For rowindex As Integer = 0 To daoBeforeKomonsaki.Rows.Count - 1
                    Dim dr As DataRow = daoBeforeKomonsaki.Rows(rowindex)
                    If NBool(dr(m_UserSetteiData.UserID)) And Not NBool(daoNewKomonssaki.Rows(rowindex)(m_UserSetteiData.UserID)) Then
                        daoNumberKLogInputData.Add(setMyNumberKLogData(NStr(dr("KomonsakiID")), NStr(dr("KomonsakiName")), False, False))
                    ElseIf Not NBool(dr(m_UserSetteiData.UserID)) And NBool(daoNewKomonssaki.Rows(rowindex)(m_UserSetteiData.UserID)) Then
                        daoNumberKLogInputData.Add(setMyNumberKLogData(NStr(dr("KomonsakiID")), NStr(dr("KomonsakiName")), True, False))
                    End If
                    dr = Nothing
                Next
            End If
            If daoNumberKLogInputData.Count > 0 Then
                fwkMyNumberUtilLogicGW.LogRegist(UserContext, daoNumberKLogInputData)
            End If

        End If
        daoNumberKLogInputData = Nothing

        ' マイナンバー業務のログ追加＜マイナンバー使用権限＞
        daoNumberKLogInputData = New CmmNumberLogInfoCollection

        ' Same decision table as the Komonsaki group, but it looks only at rows whose FuncID is
        ' Con_MyNumberFuncID, and the entries carry no Komonsaki ID or name.
        If allflgBefore Then
            If UserInfoData.FuncPermissionFlg Then
                '　後 機能権限＝すべて使用
                daoNumberKLogInputData.Add(setMyNumberFLogData(True, True))
            Else
                '　後 機能権限＝個別
                For rowindex As Integer = 0 To daoNewFunc.Rows.Count - 1
                    Dim dr As DataRow = daoNewFunc.Rows(rowindex)
                    If NStr(dr(FuncIDColumn)) = Con_MyNumberFuncID Then
                        If NBool(dr(m_UserSetteiData.UserID)) Then
                            daoNumberKLogInputData.Add(setMyNumberFLogData(True, False))
                        End If
                    End If
                    dr = Nothing
                Next
            End If
            If daoNumberKLogInputData.Count > 0 Then
                fwkMyNumberUtilLogicGW.LogRegist(UserContext, daoNumberKLogInputData)
            End If
        Else
            If Not m_BeforeUserSetteiData.FuncPermissionFlg AndAlso UserInfoData.FuncPermissionFlg Then
                '　変更前 機能権限なし、 & 後 機能権限あり
                daoNumberKLogInputData.Add(setMyNumberFLogData(True, True))
            ElseIf m_BeforeUserSetteiData.FuncPermissionFlg AndAlso Not UserInfoData.FuncPermissionFlg Then
                '　変更前 機能権限あり、 & 後 機能権限なし
                For rowindex As Integer = 0 To daoNewFunc.Rows.Count - 1
                    Dim dr As DataRow = daoNewFunc.Rows(rowindex)
                    If NStr(dr(FuncIDColumn)) = Con_MyNumberFuncID Then
                        daoNumberKLogInputData.Add(setMyNumberFLogData(NBool(dr(m_UserSetteiData.UserID)), False))
                    End If
                    dr = Nothing
                Next
            ElseIf Not m_BeforeUserSetteiData.FuncPermissionFlg AndAlso Not UserInfoData.FuncPermissionFlg Then
                '　変更前 機能権限なし、 & 後 機能権限なし
                For rowindex As Integer = 0 To daoBeforeFunc.Rows.Count - 1
                    Dim dr As DataRow = daoBeforeFunc.Rows(rowindex)
                    If NStr(dr(FuncIDColumn)) = Con_MyNumberFuncID Then
                        If NBool(dr(m_UserSetteiData.UserID)) And Not NBool(daoNewFunc.Rows(rowindex)(m_UserSetteiData.UserID)) Then
                            daoNumberKLogInputData.Add(setMyNumberFLogData(False, False))
                            Exit For
                        ElseIf Not NBool(dr(m_UserSetteiData.UserID)) And NBool(daoNewFunc.Rows(rowindex)(m_UserSetteiData.UserID)) Then
                            daoNumberKLogInputData.Add(setMyNumberFLogData(True, False))
                            Exit For
                        End If
                        Exit For
                    End If
                    dr = Nothing
                Next
            End If
            If daoNumberKLogInputData.Count > 0 Then
                fwkMyNumberUtilLogicGW.LogRegist(UserContext, daoNumberKLogInputData)
            End If
        End If
        daoNumberKLogInputData = Nothing


    End Sub

    ''' <summary>
    '''　顧問先別使用権限
    ''' </summary>
    ''' <param name="komonsakiID">顧問先ID</param>
    ''' <param name="komonsakiName">顧問先名</param>
    ''' <param name="IsSetting">設定・解除</param>
    ''' <param name="isAllUse">一括設定の有無</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setMyNumberKLogData(ByVal komonsakiID As String, ByVal komonsakiName As String, ByVal IsSetting As Boolean, ByVal isAllUse As Boolean) As CmmNumberLogInfoInputData

        ' Builds one Komonsaki permission log record stamped with the current time and the
        ' process's Windows user name. For IsSetting True, isAllUse False, UserID "u01" and
        ' UserName "N", Naiyo becomes "[設定]個別設定（u01：N）".
        Dim daoLogData As New CmmNumberLogInfoInputData

        daoLogData.Shoribi = Now
        daoLogData.Shori = "顧問先使用権限"
        daoLogData.KomonsakiID = komonsakiID
        daoLogData.KomonsakiName = komonsakiName
        daoLogData.AccountName = Environment.UserName

        Dim setStr As String

        If IsSetting Then
            setStr = "[設定]"
        Else
            setStr = "[解除]"
        End If

        Dim allStr As String

        If isAllUse Then
            '一括設定の場合
            allStr = "すべて"
        Else
            '一括設定の場合以外
            allStr = "個別"
        End If

        daoLogData.Naiyo = String.Format("{0}{1}設定（{2}：{3}）", _
                                setStr, allStr, _
                                m_UserSetteiData.UserID, _
                                m_UserSetteiData.UserName _
                            )

        ' localType comes from the registry when the form is constructed; a Mobile value adds a
        ' single Biko line, and other values leave Biko unset.
        If localType = FwkConst.LocalType.Mobile Then
            '処理環境がモバイル時は、備考に情報を設定。
            daoLogData.Biko = New String() {"処理環境：モバイル"}
        End If

        Return daoLogData

    End Function

    ''' <summary>
    '''　機能別使用権限
    ''' </summary>
    ''' <param name="IsSetting">設定・解除</param>
    ''' <param name="isAllUse">一括設定の有無</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setMyNumberFLogData(ByVal IsSetting As Boolean, ByVal isAllUse As Boolean) As CmmNumberLogInfoInputData
        ' Same format as setMyNumberKLogData but with a different Shori text and no Komonsaki
        ' fields, since the entry concerns the function permission itself.
        Dim daoLogData As New CmmNumberLogInfoInputData

        daoLogData.Shoribi = Now
        daoLogData.Shori = "マイナンバー使用権限"
        daoLogData.AccountName = Environment.UserName

        Dim setStr As String

        If IsSetting Then
            setStr = "[設定]"
        Else
            setStr = "[解除]"
        End If

        Dim allStr As String

        If isAllUse Then
            '一括設定の場合
            allStr = "すべて"
        Else
            '一括設定の場合以外
            allStr = "個別"
        End If

        daoLogData.Naiyo = String.Format("{0}{1}設定（{2}：{3}）", _
                                setStr, allStr, _
                                m_UserSetteiData.UserID, _
                                m_UserSetteiData.UserName _
                          )

        If localType = FwkConst.LocalType.Mobile Then
            '処理環境がモバイル時は、備考に情報を設定。
            daoLogData.Biko = New String() {"処理環境：モバイル"}
        End If

        Return daoLogData

    End Function
#End Region

#Region "   ツリー関連処理  "
    ''' <summary>
    ''' ツリーノードを追加します
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNode()
        '1 ベースノードを追加
        NodeAdd("Wizard", "ユーザ登録", Nothing, Nothing, Nothing, Nothing, CheckState.Indeterminate, Nothing, False)
        ' The node keys ("User", "WinUser" and so on) are what treeActiveControl selects in
        ' Closing. The third argument, the page type name, is what the Closing dispatch matches.
        ' The User node is left out on cloud, and the WinUser node is added only on a remote
        ' station.
        If Not IsCloud Then
            '　e-PAPユーザ
            Me.NodeAdd("User", _
                "e-PAPユーザ", _
                GetType(frmCmmUserEntryWizardUserPage).Name, _
                Nothing, Nothing, Nothing, _
                CheckState.Checked, _
                "Wizard", _
                True)
        End If
        '　顧問先使用権限
        Me.NodeAdd("Komonsaki", _
            "顧問先使用権限", _
            GetType(frmCmmUserEntryWizardKomonsakiPage).Name, _
            Nothing, Nothing, Nothing, _
            CheckState.Checked, _
            "Wizard", _
            True)
        '　サブシステム使用権限
        Me.NodeAdd("SubSytem", _
            "サブシステム使用権限", _
            GetType(frmCmmUserEntryWizardSubSytemPage).Name, _
            Nothing, Nothing, Nothing, _
            CheckState.Checked, _
            "Wizard", _
            True)
        '　機能使用権限
        Me.NodeAdd("Func", _
            "機能使用権限", _
            GetType(frmCmmUserEntryWizardFuncPage).Name, _
            Nothing, Nothing, Nothing, _
            CheckState.Checked, _
            "Wizard", _
            True)
        'リモートステーション区分
        If IsRemote Then
            '　Windowsユーザ
            Me.NodeAdd("WinUser", _
                "Windowsユーザ", _
                GetType(frmCmmUserEntryWizardWinUserPage).Name, _
                Nothing, Nothing, Nothing, _
                CheckState.Checked, _
                "Wizard", _
                True)
        End If

    End Sub

#End Region

#Region "   データ取得   "
    ''' <summary>
    ''' データセットのデータセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetData()
        ' The user record is loaded first because the Windows fields, MotoUserID and the user-kind
        ' flag come from it. The permission sets are then loaded by UserID, and each snapshot is
        ' taken right after its set is loaded, before any page can edit it.
        Dim daoUserSettei As CmmUserSetteiBusinessLogicGW
        daoUserSettei = New CmmUserSetteiBusinessLogicGW
        UserInfoData = daoUserSettei.GetUserEntry(UserContext, UserID)
        ' Captured straight from the loaded record, before any page edits it, for the restore in
        ' Closing.
        WindowsAccountBeforeChange = UserInfoData.WindowsAccount
        WindowsPasswordBeforeChange = UserInfoData.WindowsPassword

        ' 更新時は元ユーザIDに登録するユーザのIDを、新規時は空文字を設定する
        If IsUpdate Then
            ' For an update MotoUserID is the loaded ID; MyNumberRirekiEntry compares it with the
            ' final UserID to detect a rename.
            UserInfoData.MotoUserID = UserID
            IsKomonsakiUser = UserInfoData.KomonsakiUserKbn
        Else
            UserInfoData.MotoUserID = String.Empty
            IsKomonsakiUser = False
        End If

        ' Windowsアカウントフルネーム取得
        If IsUpdate AndAlso IsRemote AndAlso IsServer AndAlso (Not String.Empty.Equals(UserInfoData.WindowsAccount)) Then
            ' The full name is queried only for an existing remote server user with a stored
            ' account, because the WMI lookup reads the local machine's accounts.
            WindowsAccountFullName = GetWindowsUserFullName(WindowsAccount)
        End If


        Dim sysPermis As CmmSubSystemPermissionLogicGW
        sysPermis = New CmmSubSystemPermissionLogicGW
        ' One subsystem permission row per subsystem for this user, with the license columns
        ' listed in the constants.
        SubSystemPermissionData = sysPermis.SubSystemPermissionByOneUser(UserContext, UserID).PermissionDataSet()


        'ライセンス残数取得。
        m_SubSystemPermissionRemainedLicense = (New CmmUserEntryWizardBusinessLogicGW).GetData(UserContext)

        ' 取得した残数をライセンスデータに設定。
        For Each row As DataRow In SubSystemPermissionData.Tables(SubSystemTableName).Rows
            ' Each subsystem row is matched by ID with a DataTable.Select filter such as
            ' "SubSystemID = 'S1'", and the first match's count is copied in. A subsystem missing
            ' from the remaining-license data makes index 0 raise IndexOutOfRangeException, which
            ' reaches Load's Catch.
            Dim permissionRowForRemainedLicense As CmmSubSystemPermissionData.C_SubSystemPermissionRow() = _
             SubSystemPermissionRemainedLicenseData.C_SubSystemPermission.Select( _
                                                                             String.Format("{0} = '{1}'", _
                                                                                            SubSystemIDColumn, _
                                                                                            NStr(row(SubSystemIDColumn))) _
                                                                              )
            row(LicenseCountNokoriColumn) = permissionRowForRemainedLicense(0).LicenseCountNokori
        Next

        Dim komonPermis As CmmKomonsakiPermissionLogicGW
        komonPermis = New CmmKomonsakiPermissionLogicGW
        KomonsakiPermissionData = komonPermis.KomonsakiPermissionByOneUser(UserContext, UserID).PermissionDataSet()
        ' DataSet.Copy copies structure and rows, so later edits on the Komonsaki page do not
        ' change this snapshot.
        m_BeforeKomonsakiPermission = KomonsakiPermissionData.Copy

        ' Copies each field into a new object instead of sharing the reference, so edits to
        ' UserInfoData leave the before flags intact for logging.
        m_BeforeUserSetteiData = New UserSetteiData
        With m_BeforeUserSetteiData
            .AdminiPermission = UserInfoData.AdminiPermission
            .FuncPermissionFlg = UserInfoData.FuncPermissionFlg
            .InternalID = UserInfoData.InternalID
            .KeiriSystemKbn = UserInfoData.KeiriSystemKbn
            .KomonsakiPermissionFlg = UserInfoData.KomonsakiPermissionFlg
            .KomonsakiUserKbn = UserInfoData.KomonsakiUserKbn
            .MotoUserID = UserInfoData.MotoUserID
            .Password = UserInfoData.Password
            .UserID = UserInfoData.UserID
            .UserName = UserInfoData.UserName
            .UserNameRyakusyo = UserInfoData.UserNameRyakusyo
            .WindowsAccount = UserInfoData.WindowsAccount
            .WindowsPassword = UserInfoData.WindowsPassword
        End With

        Dim funcPermis As CmmFuncPermissionLogicGW
        funcPermis = New CmmFuncPermissionLogicGW
        FuncPermissionData = funcPermis.FuncPermissionByOneUser(UserContext, UserID).PermissionDataSet()
        ' Function permission snapshot, taken the same way as the Komonsaki one.
        m_BeforeFuncPermission = FuncPermissionData.Copy

        LoginUserInfo = New CmmUserSetteiBusinessLogicGW().GetLoginUserInfo(UserContext)

    End Sub


    ''' <summary>
    ''' 指定された名前を持つWindowsのユーザアカウントの情報を取得
    ''' </summary>
    ''' <param name="windowsUserName">ユーザアカウント名</param>
    ''' <returns>該当名を持つユーザアカウントの情報コレクション。該当するアカウントが存在しない場合、空コレクションを返す</returns>
    ''' <remarks></remarks>
    Private Function GetWindowsUserAccount(ByVal windowsUserName As String) As ManagementObjectCollection
        ' A name containing any character rejected by HasInvalidWindowsUserNameCharacter is
        ' replaced by an empty string before querying. Otherwise single quotes are escaped as \'
        ' for the WQL literal, so O'Neil becomes O\'Neil.
        Dim escapedWindowsUsername As String = String.Empty

        If HasInvalidWindowsUserNameCharacter(windowsUserName) Then
            escapedWindowsUsername = String.Empty
        Else
            escapedWindowsUsername = Replace(windowsUserName, "'", "\'")
        End If

        ' Overwrites the shared searcher's query on every call and returns the live collection;
        ' the caller owns it and should dispose it, as IsExistsWindowsAccount does with Using.
        ManagementObjectData.Query.QueryString = _
                String.Format("SELECT * FROM Win32_UserAccount WHERE Name='{0}'", _
                                escapedWindowsUsername)
        Dim win32Accounts As ManagementObjectCollection = ManagementObjectData.Get
        Return win32Accounts
    End Function

    ''' <summary>
    ''' 対象文字列がWindowsのユーザ名として不正な文字を含んでいるかどうかを返す
    ''' </summary>
    ''' <param name="target">対象文字列</param>
    ''' <returns>不正な文字を含んでいる場合true、含んでいない場合false</returns>
    ''' <remarks></remarks>
    Public Function HasInvalidWindowsUserNameCharacter(ByVal target As String) As Boolean
        ' The character class matches any one of the listed symbols anywhere in the string. For
        ' example "a@b" gives True and "taro" gives False. A Nothing target makes Regex.IsMatch
        ' throw ArgumentNullException.
        Dim hasInvalidCharacter As Boolean = False

        '「 / \ [ ] " : ; | < > + = , ? * @」が含まれる場合、不正
        hasInvalidCharacter = Regex.IsMatch(target, "[/\\\[\]"":;\|<>+=,\?*@]", RegexOptions.IgnoreCase)
        Return hasInvalidCharacter
    End Function

    ''' <summary>
    ''' 対象文字列がWindowsのユーザ名として妥当かどうかを返す
    ''' </summary>
    ''' <param name="target">対象文字列</param>
    ''' <returns>有効な場合true、無効な場合false</returns>
    ''' <remarks></remarks>
    Public Function IsValidWindowsUserNameString(ByVal target As String) As Boolean
        ' A name is valid when it has no forbidden character and matches none of the anchored
        ' reserved patterns, compared case-insensitively. "com3" and "sv01" are rejected, while
        ' "COM10" (the pattern takes one digit), "US" (at least one digit is required) and the
        ' empty string are accepted.
        Dim valid As Boolean = True
        Dim reservedUserNamePatterns() As String = New String() {"^AUX$", _
                                                    "^CLOCK\$$", _
                                                    "^CON$", _
                                                    "^COM([1-9])$", _
                                                    "^LPT([1-9])$", _
                                                    "^NUL$", _
                                                    "^PRN$", _
                                                    "^Administrator$", _
                                                    "^Guest$", _
                                                    "^ASPNET$", _
                                                    "^SV(\d)+$", _
                                                    "^US(\d)+$"}

        If HasInvalidWindowsUserNameCharacter(target) Then
            valid = False
        Else
            For Each pattern As String In reservedUserNamePatterns
                '予約語である場合、false
                If Regex.IsMatch(target, pattern, RegexOptions.IgnoreCase) Then
                    valid = False
                    Exit For
                End If
            Next
        End If
        Return valid
    End Function

    ''' <summary>
    ''' 指定された名前を持つWindowsのユーザアカウントが既存かどうかを返す
    ''' </summary>
    ''' <param name="windowsUserName">ユーザアカウント名</param>
    ''' <returns>存在する場合True、存在しない場合False</returns>
    ''' <remarks></remarks>
    Private Function IsExistsWindowsAccount(ByVal windowsUserName As String) As Boolean
        ' The account exists when the WMI query returns at least one row. Using disposes the
        ' collection, including when Count throws.
        Dim isExists As Boolean = False

        ' 指定のユーザ名を含む情報登録数を取得
        Using win32Accounts As ManagementObjectCollection = GetWindowsUserAccount(windowsUserName)
            If 0 < win32Accounts.Count _
                    Then
                isExists = True
            End If
        End Using

        Return isExists

    End Function

    ''' <summary>
    ''' 指定された名前をもつWindowsアカウントのフルネームを取得
    ''' </summary>
    ''' <param name="userID">ユーザアカウント名</param>
    ''' <returns>ユーザアカウントに紐付くフルネーム</returns>
    ''' <remarks></remarks>
    Public Function GetWindowsUserFullName(ByVal userID As String) As String
        ' Only a name that passes IsValidWindowsUserNameString is queried. The fullname of the
        ' first returned account is used, and an invalid name or no match returns an empty string.
        Dim winUserFullName As String = String.Empty

        If IsValidWindowsUserNameString(userID) Then
            Dim UserAccounts As ManagementObjectCollection = GetWindowsUserAccount(userID)

            ' 取得したデータからフルネームを取得する
            For Each userAccount As ManagementObject In UserAccounts
                winUserFullName = userAccount("fullname").ToString
                Exit For
            Next userAccount
        End If

        Return winUserFullName

    End Function

    ''' <summary>
    ''' Windowsのパスワードとして妥当かどうかを返す
    ''' </summary>
    ''' <param name="winUserID">ユーザアカウント名</param>
    ''' <param name="winUserName">フルネーム</param>
    ''' <param name="winPassword">パスワード</param>
    ''' <returns>妥当である場合True、妥当でない場合False</returns>
    ''' <remarks></remarks>
    Public Function IsValidWindowsUserPassword(ByVal winUserID As String, _
                                               ByVal winUserName As String, _
                                               ByVal winPassword As String) As Boolean
        ' PasswordCheck returns an empty string when the password passes and any other string
        ' otherwise, so any non-empty result means invalid.
        Dim isValid As Boolean = True

        ' パスワードの有効性チェック
        If Not String.Empty.Equals(CommonUIUtil.PasswordCheck(winPassword, winUserID, winUserName)) Then
            isValid = False
        End If

        Return isValid
    End Function

#End Region

#Region " private メソッド "

    ''' <summary>
    ''' グローバル変数の内部オブジェクト解放を行います。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisposeGlobalVariables()
        ' The five DataSet-style fields are disposed without a null check, so this requires
        ' GetData to have completed. The searcher is checked because it exists only if a WMI
        ' lookup ran. All references are then cleared.
        m_SubSystemPermission.Dispose()
        m_SubSystemPermissionRemainedLicense.Dispose()
        m_KomonsakiPermission.Dispose()
        m_FuncPermission.Dispose()
        m_LoginUserInfo.Dispose()

        If Not m_mngSearch Is Nothing Then
            m_mngSearch.Dispose()
        End If

        m_UserSetteiData = Nothing
        m_BeforeUserSetteiData = Nothing

        m_SubSystemPermission = Nothing
        m_SubSystemPermissionRemainedLicense = Nothing
        m_KomonsakiPermission = Nothing
        m_FuncPermission = Nothing

        m_LoginUserInfo = Nothing
        m_mngSearch = Nothing
    End Sub

#End Region

End Class
