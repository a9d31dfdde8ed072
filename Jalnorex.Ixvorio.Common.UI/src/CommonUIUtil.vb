' Shared UI helpers that compare the cached Komonsaki selection in UserContextData with a freshly
' loaded Komonsaki DataSet, run an external tool to add or update Windows accounts, generate
' passwords that pass the same check applied to typed ones, and re-link MyNumber records to
' Nozeisha and kazoku rows. Several Komonsaki checks take an optional DataSet, so a caller can
' load the row once through CmmTransferControllLogicGW and hand it to each check in turn. Business
' logic in the Common2, Number and Dss assemblies is reached by name through InstanceUtil, not
' through referenced types. Problems are shown to the user through UIUtil message IDs or dialogs,
' and failures in the Dss helpers are logged and turned into fallback return values.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Imports System.Windows.Forms

''' <summary>
''' Not inheritable, and every member is Shared, so it serves only as a static helper; it inherits
''' FwkKomonsakiUtil.
''' </summary>
<ClassVersionAttribute("14.0.0")> _
Public NotInheritable Class CommonUIUtil
    Inherits FwkKomonsakiUtil

    ''' <summary>
    ''' Message IDs passed to UIUtil.ShowMessage: the first by isKomonsakiDelete when the Komonsaki
    ''' row is gone, the other two by isKomonsakiInvalid on a KomonsakiID or HojinKojinKbn mismatch.
    ''' </summary>
    Private Const CMM_ERR_KOMONSAKI_DELETE As String = "Cmm_Err_Komonsaki_Delete"
    Private Const CMM_ERR_KOMONSAKI_ALTER_KOMONSAKIID As String = "Cmm_Err_Komonsaki_Alter_KomonsakiID"
    Private Const CMM_ERR_KOMONSAKI_ALTER_HOJINKOJINKBN As String = "Cmm_Err_Komonsaki_Alter_HojinKojinKbn"

    ''' <summary>
    ''' Result of GetExceptionBaseType; OtherException covers every non-SQL exception and every
    ''' SqlException number other than -2 and 1205.
    ''' </summary>
    Public Enum ExceptionType As Integer
        SqlExceptionTimeOut = 1
        SqlExceptionDeadLock = 2
        OtherException = 999
    End Enum

    ''' <summary>
    ''' Result of GetHirobaUserType: LoginError when the service's returnCD is not "00", otherwise
    ''' chosen from employeeType1.
    ''' </summary>
    Public Enum HirobaUserType As Integer
        LoginError = 0
        JimushoUser = 1
        KigyoUser = 2
    End Enum

    ''' <summary>
    ''' 例外の種別を返す。
    ''' </summary>
    ''' <param name="ex">例外</param>
    ''' <returns>例外種別</returns>
    Public Shared Function GetExceptionBaseType(ex As Exception) As ExceptionType
        Dim errType As ExceptionType = ExceptionType.OtherException
        ' GetBaseException follows InnerException to the innermost exception, so an SqlException
        ' wrapped by other layers is still classified; only that innermost exception is tested.
        Dim baseEx As Exception = ex.GetBaseException()
        If TypeOf baseEx Is System.Data.SqlClient.SqlException Then
            Select Case CType(baseEx, System.Data.SqlClient.SqlException).Number
                Case -2 'タイムアウトエラー
                    errType = ExceptionType.SqlExceptionTimeOut
                Case 1205  'デッドロックエラー
                    errType = ExceptionType.SqlExceptionDeadLock
            End Select
        End If
        Return errType
    End Function

    ''' <summary>
    ''' 顧問先情報チェック
    ''' </summary>
    Public Shared Function isKomonsakiInvalid(
     ByVal userContext As UserContextData,
     Optional ByVal komonsakiDs As DataSet = Nothing
    ) As Boolean
        ' When komonsakiDs is passed, the service call is skipped, so one load can serve this
        ' check, UpdateUserContext and isKomonsakiDelete.
        Dim komonsaki As KomonsakiSelectData = userContext.Komonsaki
        If komonsakiDs Is Nothing Then
            Dim svc As New ServiceGateway.CmmTransferControllLogicGW()
            komonsakiDs = svc.GetKomonsakiInfo(userContext, userContext.JimushoID, userContext.Komonsaki.NaibuID)
        End If
        ' Here an empty table counts as unexpected and throws, unlike isKomonsakiDelete, which
        ' returns True; callers that must tolerate a deleted Komonsaki run that check first.
        If komonsakiDs.Tables(0).Rows.Count = 0 Then
            Throw New Pap05CommonUIException("想定外のエラーが発生しました。指定された顧問先データが存在しません。")
        End If
        With komonsakiDs.Tables(0).Rows(0)
            If Not komonsaki.KomonsakiID.Equals(NStr(.Item("KomonsakiID"))) Then
                UIUtil.ShowMessage(userContext, CMM_ERR_KOMONSAKI_ALTER_KOMONSAKIID)
                Return True
            End If
            ' Compares two booleans: whether the cached Kubun is anything but Kojin, and NBool of
            ' HojinKojinKbn. For example, a cached Kubun of Kojin gives False, so a row whose flag
            ' reads True is a mismatch and returns True after the message.
            If (komonsaki.Kubun <> KomonsakiKubunType.Kojin) <> NBool(.Item("HojinKojinKbn")) Then
                UIUtil.ShowMessage(userContext, CMM_ERR_KOMONSAKI_ALTER_HOJINKOJINKBN)
                Return True
            End If
        End With
        Return False
    End Function


    ''' <summary>
    ''' ユーザコンテクストデータを更新する
    ''' </summary>
    ''' <param name="userContext">ユーザコンテクスト</param>
    ''' <param name="HeaderCon">ヘッダーコントロール</param>
    ''' <param name="komonsakiDs">顧問先情報</param>
    ''' <returns>更新あり=True</returns>
    Public Shared Function UpdateUserContext(
     ByVal userContext As UserContextData,
     Optional ByVal HeaderCon As JalnorexHeaderControl = Nothing,
     Optional ByVal komonsakiDs As DataSet = Nothing
    ) As Boolean

        ' Uses the same load-or-reuse rule and empty-row exception as isKomonsakiInvalid, and
        ' reads only the first row of the first table.
        Dim komonsaki As KomonsakiSelectData = userContext.Komonsaki
        If komonsakiDs Is Nothing Then
            Dim svc As New ServiceGateway.CmmTransferControllLogicGW()
            komonsakiDs = svc.GetKomonsakiInfo(userContext, userContext.JimushoID, userContext.Komonsaki.NaibuID)
        End If
        If komonsakiDs.Tables(0).Rows.Count = 0 Then
            Throw New Pap05CommonUIException("想定外のエラーが発生しました。指定された顧問先データが存在しません。")
        End If
        With komonsakiDs.Tables(0).Rows(0)
            ' CompKomonsakiInfo reports whether any of six fields differs. Only then are all six
            ' overwritten on the object taken from userContext.Komonsaki, and True tells the
            ' caller the cached values changed; KomonsakiID and Kubun are not refreshed here.
            If CompKomonsakiInfo(komonsaki, komonsakiDs) Then
                'キャッシュを更新する
                komonsaki.FromBasicJigyoNendo = CType(.Item("FromJigyoNendo"), Date)
                komonsaki.ToBasicJigyoNendo = CType(.Item("ToJigyoNendo"), Date)
                komonsaki.GroupNumber = NInt(.Item("GroupID"))
                komonsaki.Name = NStr(.Item("KomonsakiName"))
                komonsaki.ShimebiDay = NInt(.Item("ShimebiDay"))
                komonsaki.ShimebiMonth = NInt(.Item("ShimebiMonth"))
                Return True
            End If
        End With
        Return False
    End Function

    '''<summary>顧問先が削除されていないかチェック</summary>
    Public Shared Function isKomonsakiDelete(
     ByVal userContext As UserContextData,
     Optional ByVal noMessage As Boolean = False,
     Optional ByVal komonsakiDs As DataSet = Nothing
    ) As Boolean
        ' Deletion is inferred from the load returning no rows; noMessage lets a caller test
        ' silently and report the result itself.
        If komonsakiDs Is Nothing Then
            Dim svc As New ServiceGateway.CmmTransferControllLogicGW()
            komonsakiDs = svc.GetKomonsakiInfo(userContext, userContext.JimushoID, userContext.Komonsaki.NaibuID)
        End If
        If komonsakiDs.Tables(0).Rows.Count = 0 Then
            If Not noMessage Then
                UIUtil.ShowMessage(userContext, CMM_ERR_KOMONSAKI_DELETE)
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Expects at least one row, which both callers ensure. It returns True at the first
    ''' difference, checking FromJigyoNendo, ToJigyoNendo, GroupID, KomonsakiName, ShimebiDay and
    ''' ShimebiMonth in that order; False means all six match.
    ''' </summary>
    Private Shared Function CompKomonsakiInfo(ByVal komonsaki As KomonsakiSelectData, _
     ByVal KomonsakiDs As DataSet) As Boolean

        With KomonsakiDs.Tables(0).Rows(0)
            If komonsaki.FromBasicJigyoNendo <> CType(.Item("FromJigyoNendo"), Date) Then
                Return True
            End If
            If komonsaki.ToBasicJigyoNendo <> CType(.Item("ToJigyoNendo"), Date) Then
                Return True
            End If
            If komonsaki.GroupNumber <> NInt(.Item("GroupID")) Then
                Return True
            End If
            If Not komonsaki.Name.Equals(NStr(.Item("KomonsakiName"))) Then
                Return True
            End If
            If komonsaki.ShimebiDay <> NInt(.Item("ShimebiDay")) Then
                Return True
            End If
            If komonsaki.ShimebiMonth <> NInt(.Item("ShimebiMonth")) Then
                Return True
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' スマホアプリ側でdssを参照しなければならないケースを判断する処理
    ''' </summary>
    Public Shared Function UseDssForMobile() As Boolean

        ' Defaults to True. It becomes False only when the SystemInfo LocalType setting converts
        ' to 3 and the MobileInfo IsGetDss setting is exactly "0"; CInt throws if LocalType is not
        ' numeric.
        Dim ret As Boolean = True

        If CInt(RegUtil.GetSettingString("LocalType", "SystemInfo")) = 3 Then
            If RegUtil.GetSettingString("IsGetDss", "MobileInfo") = "0" Then
                ret = False
            End If
        End If

        Return ret
    End Function

    ''' <summary>
    ''' テクニカルサポート用のメッセージ表示
    ''' </summary>
    Public Shared Sub ShowTechnicalSupportMessage(userContext As UserContextData, frm As Form, title As String, icon As MessageBoxIcon, msg As String)

        ' Builds the detail text from the message, a blank line, and the Komonsaki number and
        ' name. That text goes to frmFwkMessageInfo as the message of a new Exception, while msg
        ' is passed separately as the main text.
        Dim txt As String = ""
        txt &= msg & System.Environment.NewLine
        txt &= "" & System.Environment.NewLine
        txt &= "[顧問先様]" & System.Environment.NewLine
        txt &= "顧問先番号：　" & userContext.Komonsaki.KomonsakiID & System.Environment.NewLine
        txt &= "顧問先名称：　" & userContext.Komonsaki.Name & System.Environment.NewLine

        Dim eframe As New frmFwkMessageInfo(title, msg, MessageBoxButtons.OK, icon, True, New Exception(txt))
        ' Shown modally with frm as owner; nothing is returned because only OK is offered.
        eframe.ShowDialog(frm)
    End Sub

    ''' <summary>
    ''' 終了ボタン押下より事象を中断するメッセージを表示する
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテクスト</param>
    ''' <param name="MessageID">表示するメッセージID</param>
    ''' <param name="Parameters">メッセージパラメタリスト</param>
    ''' <returns>定義内容に依存</returns>
    Public Shared Function ShowMessageByKillButton(ByVal UserContext As UserContextData, _
        ByVal MessageID As String, ByVal Parameters() As MessageParameter) As System.Windows.Forms.DialogResult
        'メッセージをDBから取得する
        Dim Gw As FwkMessageInfoLogicGW = _
            New FwkMessageInfoLogicGW()
        ' Fetches the title and contents with Parameters applied. When the ID is unknown, a
        ' fallback alert naming the ID is built so the dialog still appears.
        Dim Msg As MessageInfoData = Gw.GetMessageInfoEX(UserContext, MessageID, Parameters)
        If Msg Is Nothing Then
            Msg = New MessageInfoData
            Msg.MessageID = MessageID
            Msg.MessageTitle = "エラー"
            Msg.MessageContents = "メッセージが存在しませんでした。MessageID=" & MessageID
            Msg.MessageLevel = MessageLevel.Alert
        End If

        '編集メッセージ表示ダイアログのインスタンス生成
        Dim dlg As frmCmmMessageWithKillButton = New frmCmmMessageWithKillButton _
            (Msg.MessageTitle, Msg.MessageContents)
        ' Only the title and contents reach the dialog; the DialogResult it returns is passed back
        ' unchanged, so the caller decides whether to stop.
        Return dlg.ShowDialog()
    End Function

    ''' <summary>
    ''' Windowsアカウントの追加
    ''' </summary>
    ''' <param name="isUpdate">更新する場合True</param>
    ''' <param name="account">アカウント名</param>
    ''' <param name="password">パスワード</param>
    ''' <param name="fullName">フルネーム</param>
    ''' <param name="isAdmin">管理者で登録する場合True</param>
    ''' <remarks>指定されたアカウント名で更新する</remarks>
    Public Shared Function AddWindowsAccount( _
                                            ByVal isUpdate As Boolean _
                                            , ByVal account As String _
                                            , ByVal password As String _
                                            , ByVal fullName As String _
                                            , ByVal isAdmin As Boolean _
                                            ) As String

        ' Repaints the active form before procStart blocks this thread while it waits for the tool
        ' to exit.
        Dim activeFrm As Form = Form.ActiveForm
        If activeFrm IsNot Nothing Then Call activeFrm.Refresh()

        Const FILENAME As String = "ePAP\Tools\ePAPUsersAddTool\ePAPUsers.exe"

        Dim ret As String = String.Empty
        Dim errCode As Integer = 0

        '実行ファイルパス
        Dim filePath As String = RegUtil.GetSettingString("InstallPosition", "InstallInfo")
        ' The tool path is relative to the InstallPosition setting.
        filePath = Path.Combine(filePath, FILENAME)

        Try
            ' The admin flag is sent as the quoted text 0 or 1.
            Dim admin As Integer = 0
            If isAdmin Then
                admin = 1
            End If
            ' Both branches send the same four quoted arguments after /q and differ only in /add
            ' versus /update. Each value goes through EscapeArgument, so a quote or trailing
            ' backslash inside it cannot end its quoted field early. A non-zero exit code counts
            ' as failure.
            If isUpdate = False Then
                'Windowsユーザ登録する 
                errCode = procStart(filePath, "/q /add """ & EscapeArgument(account) _
                                          & """ """ & EscapeArgument(password) _
                                          & """ """ & EscapeArgument(fullName) _
                                          & """ """ & admin & """")
                If errCode <> 0 Then
                    ret &= "Windowsユーザに登録できませんでした。" & vbCrLf
                    ' Jumps to the return with the add-failure message; in this branch, falling
                    ' through would reach the same point.
                    GoTo EndProc
                End If
            Else
                'Windowsユーザを更新する
                errCode = procStart(filePath, "/q /update """ & EscapeArgument(account) _
                                          & """ """ & EscapeArgument(password) _
                                          & """ """ & EscapeArgument(fullName) _
                                          & """ """ & admin & """")
                If errCode <> 0 Then
                    ret &= "名称またはパスワードが変更できませんでした。" & vbCrLf
                End If
            End If

        Catch ex As Exception
            ' Any exception from procStart, such as the tool not starting, becomes this message;
            ' the returned string is empty only when the tool exited with 0.
            ret &= "Windowsユーザ登録に失敗しました。" & vbCrLf
        End Try
EndProc:
        Return ret
    End Function

    ''' <summary>
    ''' Escapes a value for the usual Windows argument-parsing rules when the caller wraps it in
    ''' double quotes. Backslashes just before a quote are doubled and the quote becomes \". A
    ''' trailing run of backslashes is also doubled so it cannot escape the closing quote. For
    ''' example, a\"b becomes a\\\"b and C:\dir\ becomes C:\dir\\. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function EscapeArgument(ByVal value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Dim escaped As String = Regex.Replace(value, "(\\*)""", "$1$1\""")
        Return Regex.Replace(escaped, "(\\+)$", "$1$1")
    End Function

    Private Shared Function procStart(ByVal FileName As String _
                                , ByVal Arguments As String) As Integer
        Dim p As Process = Nothing
        ' 99 is only the starting value; on any exception the error is logged and rethrown, so the
        ' caller gets either the real exit code or an exception.
        Dim ret As Integer = 99
        Try
            Dim psi As New ProcessStartInfo()
            psi.FileName = FileName
            psi.Arguments = Arguments
            psi.WindowStyle = ProcessWindowStyle.Hidden
            ' Starts the tool with a hidden window and blocks until it exits; the exit code is
            ' then logged at Debug level.
            p = Process.Start(psi)
            p.WaitForExit()
            ret = p.ExitCode
            Logger.Instance.WriteLine(LogLevel.Debug, FileName & ":ExitCode[" & ret & "]")
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Debug, FileName & ":" & ex.ToString())
            Throw ex
        Finally
            ' The Process object is disposed whether the start or the wait succeeded or not.
            If p IsNot Nothing Then
                p.Dispose()
                p = Nothing
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Draws length characters uniformly from passwordChars using a cryptographic generator, and
    ''' returns the first candidate that PasswordCheck accepts for this account and fullname. It
    ''' tries at most 100001 candidates (count 0 through 100000), then returns an empty string.
    ''' Because passwordChars has no symbols, a candidate passes only if it mixes lowercase,
    ''' uppercase and digits and contains no 3+ character part of account or fullname. A length
    ''' below 6 can never pass and so ends with an empty string.
    ''' </summary>
    Public Shared Function GeneratePassword(ByVal length As Integer, ByVal account As String, ByVal fullname As String) As String
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            Dim sb As StringBuilder = Nothing
            Dim count As Integer = 0
            Dim char_ As Char
            Dim index As Integer
            Do
                sb = New StringBuilder(length)
                For i As Integer = 0 To length - 1
                    index = NextRandomIndex(rng, passwordChars.Length)
                    char_ = passwordChars(index)
                    sb.Append(char_)
                Next

                If PasswordCheck(sb.ToString, account, fullname) = String.Empty Then
                    Return sb.ToString
                End If

                count = count + 1
            Loop While count <= 100000
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' Rejection sampling: values at or above the largest multiple of maxValue that fits in
    ''' UInteger are drawn again, so every index is equally likely. For maxValue 62,
    ''' UInteger.MaxValue Mod 62 is 3, so limit is 4294967292 = 62 × 69273666, and each index 0..61
    ''' has the same count of accepted values. maxValue must be positive.
    ''' </summary>
    Private Shared Function NextRandomIndex(ByVal rng As RandomNumberGenerator, ByVal maxValue As Integer) As Integer
        Dim buffer(3) As Byte
        Dim limit As UInteger = UInteger.MaxValue - (UInteger.MaxValue Mod CUInt(maxValue))
        Dim value As UInteger
        Do
            rng.GetBytes(buffer)
            value = BitConverter.ToUInt32(buffer, 0)
        Loop While value >= limit
        Return CInt(value Mod CUInt(maxValue))
    End Function

    ''' <summary>
    ''' Returns the message of the first rule that fails, or an empty string when all pass;
    ''' GeneratePassword tests for String.Empty. The rules, in order: at least 6 characters, only
    ''' ASCII letters and digits, no 3+ character part of account or fullname contained in it
    ''' ignoring case, and at least three of four classes. Since the second rule admits only letters
    ''' and digits, the last rule in practice needs lowercase, uppercase and digits together.
    ''' </summary>
    Public Shared Function PasswordCheck(password As String, account As String, fullname As String) As String
        '６文字以上（８～１２くらいがよい。)
        If password.Length < 6 Then
            Return "パスワードは６文字以上を指定してください。"
        End If
        '半角英数
        If Not Regex.IsMatch(password, "^[a-zA-Z0-9]+$") Then
            Return "パスワードは半角英数を指定してください。"
        End If
        'アカウント名　3文字以上の場合にチェック
        Dim AccountSplit As String() = Nothing
        ' Splits on the listed separator characters and ignores parts shorter than 3, including
        ' empty parts from adjacent separators. For example, account taro.yamada gives taro and
        ' yamada, so password Yamada12 is rejected because YAMADA12 contains YAMADA.
        AccountSplit = account.Split(",", ".", "―", "-", "_", " ", "#", vbTab)
        For Each item As String In AccountSplit
            If item.Length >= 3 Then
                'アカウントのそれぞれのデータが、パスワードに含まれている場合エラー
                If password.ToUpper.LastIndexOf(item.ToUpper) > -1 Then
                    Return "このパスワード文字列は、WindowsユーザIDに含まれているので使用できません。"
                End If
            End If
        Next
        '氏名　3文字以上の場合にチェック
        Dim FullnameSplit As String() = Nothing
        ' Applies the same case-insensitive containment test to each part of fullname, with its
        ' own message.
        FullnameSplit = fullname.Split(",", ".", "―", "-", "_", " ", "#", vbTab)
        For Each item As String In FullnameSplit 'Fullname
            If item.Length >= 3 Then
                'フルネームのそれぞれのデータが、パスワードに含まれている場合エラー
                If password.ToUpper.LastIndexOf(item.ToUpper) > -1 Then
                    Return "このパスワード文字列は、名称に含まれているので使用できません。"
                End If
            End If
        Next
        '英大文字、英小文字、数字、記号が3つ以上使用されている
        Dim cnt As Integer = 0
        If Regex.IsMatch(password, "[a-z]") Then
            cnt = cnt + 1
        End If
        If Regex.IsMatch(password, "[A-Z]") Then
            cnt = cnt + 1
        End If
        If Regex.IsMatch(password, "[0-9]") Then
            cnt = cnt + 1
        End If
        If Regex.IsMatch(password, "[^a-zA-Z0-9]") Then
            cnt = cnt + 1
        End If
        If cnt < 3 Then
            Return "英大文字、英小文字、数字、記号のうち３つ以上の組み合わせでパスワードを設定する必要があります。"
        End If

        Return String.Empty
    End Function


    ''' <summary>
    ''' 62 characters: digits plus lowercase and uppercase ASCII letters; NextRandomIndex picks
    ''' positions from its Length.
    ''' </summary>
    Private Shared passwordChars As Char() = "0123456789abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ".ToCharArray

    ''' <summary>
    ''' マイナンバー再設定
    ''' </summary>
    Public Shared Function ResetMyNumber(
        ByVal userContext As UserContextData) As Boolean

        ' Re-links NumberID values in the Nozeisha DataSet to records returned by MnbToCmm. Work
        ' happens only when GetNumberSetKbn returns True and the subsystem-level exclusion check
        ' passes. It then saves with SetNozeishaKazoku and calls DeleteNumberSetKbn. Returns True
        ' only when some names matched more than one record and were listed to the user.
        Dim svc As Object = InstanceUtil.CreateInstance2("Common2.BusinessLogic.dll", "CmmToMnbBusinessLogic")

        Dim svc2 As Object = InstanceUtil.CreateInstance2("Number.BusinessLogic.dll", "CmmMnbToSysBusinessLogic")

        Dim svc3 = New ExclusionController
        '進捗ダイアログ

        Const MESID_Err_Exclusion As String = "Cmm_MenuNmbSettingInfo02"
        Const MESID_Info_NumberID As String = "Cmm_MenuNmbSettingInfo01"
        Dim joho As JalnorexProgressDialog = Nothing
        Dim menteParam As ExclusionResultData.ExclusionParameters

        Dim Reback As Boolean
        Dim KazokuKbn As Integer
        Dim Name As String

        Dim tsudukigara As String

        Dim ResetFamiries As List(Of Integer) = New List(Of Integer) '未処理の家族ID
        ' Collects display names of rows with more than one candidate record; its count decides
        ' the return value.
        Dim ResetMnbIDs As List(Of String) = New List(Of String)

        '全情報通信で再設定されていません。
        If NBool(InstanceUtil.ExcuteInstanceMethod(svc, "GetNumberSetKbn", userContext, userContext.Komonsaki.NaibuID)) = False Then
            Return False
        End If

        Try
            joho = New JalnorexProgressDialog
            joho.Title = "マイナンバー再設定中....."
            joho.TextVisible = True
            joho.UseWaitMessage = True
            joho.Message = "ただいま処理中です。" & vbNewLine & "しばらくお待ちください。"
            joho.Show()
            '排他チェック
            menteParam.JimushoID = userContext.JimushoID
            menteParam.NaibuID = userContext.Komonsaki.NaibuID
            ' The exclusion key is JimushoID plus the Komonsaki NaibuID. On failure, joho is
            ' closed and set to Nothing so Finally does not close it again.
            If svc3.ExclusionCheck(userContext, menteParam, ExclusionResultData.ExclusionLevel.SubSystemLevel, False).CheckResult = False Then
                joho.Close()
                joho = Nothing
                UIUtil.ShowMessage(userContext, MESID_Err_Exclusion)
                Return False
            End If


            Dim NozeishaDs As DataSet = CType(InstanceUtil.ExcuteInstanceMethod(svc, _
           "GetNozeishaKazoku", userContext), DataSet)

            Dim mnbDs As DataSet = CType(InstanceUtil.ExcuteInstanceMethod(svc2, _
               "MnbToCmm", userContext, userContext.Komonsaki.KomonsakiID), DataSet)

            '納税者名と
            Dim NozeishaRow As DataRow = NozeishaDs.Tables("CmmKomonsakiInfo").Rows(0)
            ' Names are compared only after ShapeString normalisation; an empty DaihyoshaName
            ' falls back to KomonsakiName.
            Dim NozeishaName As String = ShapeString(NStr(NozeishaRow("DaihyoshaName")))
            If NozeishaName.Equals(String.Empty) Then
                NozeishaName = ShapeString(NStr(NozeishaRow("KomonsakiName")))
            End If

            ' The Nozeisha row keeps the MnbID of the first KazokuKbn 9 record only when that
            ' record's normalised name equals NozeishaName; otherwise NumberID is 0.
            Dim TesuMnbRos As DataRow() = mnbDs.Tables(0).Select("KazokuKbn=9")
            If TesuMnbRos.Length = 0 Then
                NozeishaRow("NumberID") = 0
            Else
                If ShapeString(NStr(TesuMnbRos(0)("KomonsakiName"))).Equals(NozeishaName) Then
                    NozeishaRow("NumberID") = NInt(TesuMnbRos(0)("MnbID"))
                Else
                    NozeishaRow("NumberID") = 0
                End If
            End If

            ' First pass, over rows that already have a NumberID: the ID is kept only when a
            ' record with the same KazokuKbn and MnbID exists and its normalised name matches;
            ' otherwise it is reset to 0. Kept non-9 IDs go into ResetFamiries so the second pass
            ' cannot give them to another row.
            For Each kazokuRow As DataRow In NozeishaDs.Tables("CmmKomonsakiNozeishakazoku").Rows
                If 0 < NInt(kazokuRow("NumberID")) Then
                    ' Tsudukigara maps to KazokuKbn: 本人 is 9, 妻 or 夫 is 1, anything else is 2. The
                    ' second pass repeats this mapping, and both copies must stay identical.
                    tsudukigara = Strings.RemoveSpace(NStr(kazokuRow("Tsudukigara")))
                    If tsudukigara = "本人" Then
                        KazokuKbn = 9
                    ElseIf tsudukigara = "妻" OrElse tsudukigara = "夫" Then
                        KazokuKbn = 1
                    Else
                        KazokuKbn = 2
                    End If
                    Name = ShapeString(NStr(kazokuRow("KazokuName")))
                    If KazokuKbn = 9 Then
                        '納税者であれば
                        If Not NozeishaName.Equals(Name) Then
                            kazokuRow("NumberID") = 0
                            Continue For
                        End If
                    End If

                    '家族IDで対象のマイナンバー情報が変わっているか
                    TesuMnbRos = mnbDs.Tables(0).Select(String.Format("KazokuKbn={0} AND MnbID={1} ", KazokuKbn, NInt(kazokuRow("NumberID"))))

                    If TesuMnbRos.Length = 0 Then
                        kazokuRow("NumberID") = 0
                    Else
                        If Name.Equals(ShapeString(NStr(TesuMnbRos(0)("KomonsakiName")))) Then
                            If KazokuKbn <> 9 Then
                                ResetFamiries.Add(NInt(kazokuRow("NumberID")))
                            End If
                        Else
                            kazokuRow("NumberID") = 0
                        End If
                    End If
                End If
            Next
            Dim mnbs As DataRow()
            Dim index As Integer
            ' Second pass, over rows whose NumberID is null or 0, including those just reset,
            ' since Select reads current values. For each row, it looks for unclaimed records with
            ' the same KazokuKbn and normalised name; for KazokuKbn 9 the name must also equal
            ' NozeishaName. One match assigns its MnbID, and none leaves the row unlinked. A
            ' second match sets index to -99: for example, two unclaimed KazokuKbn 2 records named
            ' タロウ with MnbID 5 and 7 leave the row unlinked and list its name.
            For Each kazokuRow As DataRow In NozeishaDs.Tables("CmmKomonsakiNozeishakazoku").Select("ISNULL(NumberID,0)=0")
                tsudukigara = Strings.RemoveSpace(NStr(kazokuRow("Tsudukigara")))
                If tsudukigara = "本人" Then
                    KazokuKbn = 9
                ElseIf tsudukigara = "妻" OrElse tsudukigara = "夫" Then
                    KazokuKbn = 1
                Else
                    KazokuKbn = 2
                End If

                Name = ShapeString(NStr(kazokuRow("KazokuName")))
                mnbs = mnbDs.Tables(0).Select(String.Format("KazokuKbn={0}", KazokuKbn))
                index = -1
                For i As Integer = 0 To mnbs.Length - 1
                    If ResetFamiries.Contains(NInt(mnbs(i)("MnbID"))) = False Then
                        If ShapeString(NStr(mnbs(i)("KomonsakiName"))).Equals(Name) Then
                            If KazokuKbn = 9 Then
                                If NozeishaName.Equals(Name) Then
                                    If index = -1 Then
                                        index = i
                                    Else
                                        index = -99
                                        Exit For
                                    End If
                                End If
                            Else
                                If index = -1 Then
                                    index = i
                                Else
                                    index = -99
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next
                If index = -99 Then
                    ' A full-width space indents each listed name in the message.
                    ResetMnbIDs.Add("　" & NStr(kazokuRow("KazokuName")))
                ElseIf index >= 0 Then
                    kazokuRow("NumberID") = NInt(mnbs(index)("MnbID"))
                    '世帯員の場合(納税者はResetMnbIDに存在しないため、結果は重複しない)
                    If KazokuKbn <> 9 Then
                        ResetFamiries.Add(NInt(mnbs(index)("MnbID")))
                    End If
                End If
            Next

            ' Saving happens on every run that passed the exclusion check, even when some names
            ' were ambiguous; DeleteNumberSetKbn follows for the same NaibuID.
            InstanceUtil.ExcuteInstanceMethod(svc, _
              "SetNozeishaKazoku", userContext, NozeishaDs)

            InstanceUtil.ExcuteInstanceMethod(svc, _
            "DeleteNumberSetKbn", userContext, userContext.Komonsaki.NaibuID)

            If 0 < ResetMnbIDs.Count Then
                ' Lists the ambiguous names one per line as the message parameter; Reback is True
                ' only when at least one name was listed.
                UIUtil.ShowBigMessage(userContext, MESID_Info_NumberID, "1", String.Join(vbNewLine, ResetMnbIDs.ToArray))
                Reback = True
            Else
                Reback = False
            End If

        Finally
            ' Closes the progress dialog on normal exit and on any exception; the exceptions
            ' themselves propagate to the caller.
            If joho IsNot Nothing Then
                joho.Close()
            End If
        End Try
        Return Reback

    End Function

    ''' <summary>
    ''' Normalises a name for comparison: Strings.RemoveSpace, then StrConv to uppercase wide
    ''' characters. For example, half-width taro and full-width ＴＡＲＯ both become ＴＡＲＯ and compare
    ''' equal.
    ''' </summary>
    Private Shared Function ShapeString(ByVal Moji As String) As String
        Dim res As String
        res = Strings.RemoveSpace(Moji)
        res = StrConv(res, VbStrConv.Uppercase Or VbStrConv.Wide, 0)

        Return res
    End Function

    ''' <summary>
    ''' Dss側DB変換が必要かチェック
    ''' </summary>
    ''' <remarks>10.1.5追加</remarks>
    Public Shared Function CheckDssDBConvert(usercontext As UserContextData) As Boolean

        ' True is the fallback. When DssFileDBConvertUtil in Dss.UI.dll cannot be created, or any
        ' call fails (logged as a warning), the result is True; otherwise CheckDBConvert's value
        ' is returned, and DirectCast requires that value to be a Boolean.
        Dim assemblyName As String
        Dim obj As Object
        Dim rtn As Boolean

        Try
            assemblyName = "Dss.UI.dll"
            obj = InstanceUtil.CreateInstance(assemblyName, "DssFileDBConvertUtil")
            If obj IsNot Nothing Then
                rtn = DirectCast(InstanceUtil.ExcuteInstanceMethod(obj, "CheckDBConvert", usercontext), Boolean)
                obj = Nothing
                Return rtn
            Else
                Return True
            End If
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Warning, ex.ToString)
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Dss側DB変換処理を実行
    ''' </summary>
    ''' <remarks>10.1.5追加</remarks>
    Public Shared Function ExecDssDBConvert(usercontext As UserContextData) As Integer

        ' Returns ExecConvert's integer. On any exception, including a non-Integer result rejected
        ' by DirectCast, it logs the assembly, class and method names, shows an error dialog and
        ' returns -9.
        Dim assemblyName As String
        Dim className As String
        Dim obj As Object
        Dim methodName As String
        Dim rtn As Integer

        assemblyName = "Dss.UI.dll"
        className = "DssFileDBConvertUtil"
        methodName = "ExecConvert"

        Try
            obj = InstanceUtil.CreateInstance(assemblyName, className)
            rtn = DirectCast(InstanceUtil.ExcuteInstanceMethod(obj, methodName, usercontext), Integer)
            obj = Nothing
            Return rtn
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Warning, assemblyName & "の" & className & "クラスの" & methodName & "メソッド呼び出しでエラーが発生しました。" & vbNewLine & ex.ToString())
            UIUtil.ShowErrorMessage("環境が不正のため、電子申告データ移行を中断しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Return -9
        End Try

    End Function

    ''' <summary>
    ''' Dss排他チェック
    ''' </summary>
    ''' <remarks>10.1.5追加</remarks>
    Public Shared Function CheckDssExclusion(usercontext As UserContextData) As List(Of UserInfoResultData)

        'パラメータ設定
        Dim exclusionControler As ExclusionController = New ExclusionController()

        ' Each of these IDs is checked at function level with one shared ExclusionGuid, JimushoID
        ' and UserID.
        Dim dssFunc As List(Of String) = New List(Of String) From {"DssM", "DssF", "DssC"}

        Dim exclusionList As List(Of ExclusionResultData) = New List(Of ExclusionResultData)
        Dim ret As List(Of UserInfoResultData) = New List(Of UserInfoResultData)

        Dim svc As FwkUserInfoLogicGW

        'パラメータ設定
        Dim menteParam As ExclusionResultData.ExclusionParameters
        menteParam.ExclusionGuid = Guid.NewGuid().ToString
        menteParam.JimushoID = usercontext.JimushoID
        menteParam.SubSystemID = "Dss"
        menteParam.UserID = usercontext.User.UserID

        Dim result As ExclusionResultData

        For Each funcId In dssFunc

            menteParam.DetailesFuncID = funcId
            result = exclusionControler.ExclusionCheck(usercontext, menteParam, ExclusionResultData.ExclusionLevel.FunctionLevel)

            ' Only results with at least one record are kept.
            If result.Record IsNot Nothing AndAlso result.Record.Length > 0 Then
                exclusionList.Add(result)
            End If
        Next

        ' Returns Nothing, not an empty list, when none of the three functions has a record, so
        ' callers must check for Nothing.
        If exclusionList.Count = 0 Then
            Return Nothing
        End If

        'ユーザー情報取得
        svc = New FwkUserInfoLogicGW()
        Dim userList As UserInfoResultData() = svc.GetUserInfoList(usercontext)

        'ユーザー名称・部署
        For Each exclusion In exclusionList
            ' Matches each record's UserID against the user list; List.Contains stops the same
            ' user being added twice across functions or records. A record whose UserID is not in
            ' the list adds nothing, so the result can be an empty list even when records exist.
            For i As Integer = 0 To exclusion.Record.Length - 1
                For Each user As UserInfoResultData In userList
                    If exclusion.Record(i).UserID = user.UserID Then
                        If ret.Contains(user) = False Then
                            ret.Add(user)
                        End If
                    End If
                Next
            Next
        Next

        Return ret

    End Function

    ''' <summary>
    ''' HIROBAユーザか判定する
    ''' </summary>
    Public Shared Function GetHirobaUserType(ByVal userID As String, ByVal password As String) As HirobaUserType

        ' Asks the CloudServiceService web service for the employee type of the given userID and
        ' password; exceptions from the call are not caught here.
        Dim svc As New Jalnorex.Ixvorio.Common.UI.net.essamcloud.www.CloudServiceService
        svc.Credentials = New System.Net.NetworkCredential("YOUR_SERVICE_USER", "YOUR_SERVICE_PASSWORD")

        Dim result As net.essamcloud.www.employeeType = svc.getEmployeeType(userID, password)

        ' "00" means the credentials were recognised: employeeType1 "0" gives JimushoUser and any
        ' other value gives KigyoUser; every other returnCD falls through to LoginError.
        If result.returnCD = "00" Then
            If result.employeeType1 = "0" Then
                Return HirobaUserType.JimushoUser
            Else
                Return HirobaUserType.KigyoUser
            End If

        End If

        Return HirobaUserType.LoginError

    End Function

    ''' <summary>
    ''' マイナンバー再設定が必要かどうか判定する
    ''' </summary>
    Public Shared Function CheckMyNumberResetFlg(ByVal userContext As UserContextData) As Boolean

        ' True means processing may continue. A Kojin Komonsaki passes without a service call, and
        ' so does any other Komonsaki when GetNumberSetKbn returns False.
        If userContext.Komonsaki.Kubun = KomonsakiKubunType.Kojin Then
            Return True
        End If

        Dim svc As Object = InstanceUtil.CreateInstance2("Common2.BusinessLogic.dll", "CmmToMnbBusinessLogic")

        '全情報通信で再設定されていない場合は処理ストップ
        If NBool(InstanceUtil.ExcuteInstanceMethod(svc, "GetNumberSetKbn", userContext, userContext.Komonsaki.NaibuID)) = False Then
            Return True
        End If

        ' Reached only for a non-Kojin Komonsaki whose GetNumberSetKbn is True, the same condition
        ' under which ResetMyNumber does its work; the user is told to open the Komonsaki
        ' information screen, and False is returned.
        UIUtil.ShowErrorMessage("マイナンバーが顧問先情報に反映されていないため、処理を中断します。『31 顧問先基本情報』ボタンを押下し、顧問先情報画面を開いてください。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)

        Return False

    End Function
End Class
