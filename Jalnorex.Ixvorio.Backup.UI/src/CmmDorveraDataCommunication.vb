' Runs one backup, restore or delete request against an external transfer tool, choosing one of
' two channels by the BackupSakiKbn value in the first backup-info row. When that value is 2,
' CreateXmlFile serializes a SystemLinkParam to SystemLinkParam.xml under the user's
' application-data folder, LocalToolEPap.exe is started, and the Code element of
' SystemLinkResult.xml becomes a status and, through GetErrID, a message ID. Otherwise a KEY=value
' instruction file COMM.TXT is written under the ePAP folder's Backup\DORVERA directory,
' ESMCOMM.EXE is run on it and waited for, and its RESULT= line is mapped onto the Status
' constants. In both channels an old instruction file and old result files are deleted before the
' run, and the instruction file is deleted after it. AutoBakSVFlag, set before calling
' DorveraCommunication, suppresses dialogs and selects the no-GUI upload mode; FileDecoding
' separately decrypts and unzips a backup file into a folder.
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>
''' 共通(ゆりかご通信処理)
''' </summary>
''' <remarks></remarks>
<Framework.Library.Attribute.ClassVersion("10.0.4")> Public Class CmmDorveraDataCommunication
    ''' <summary>
    ''' Backing field for AutoBakSVFlag. It is False by default, so unless a caller sets it, the XML
    ''' channel of DorveraCommunication shows message dialogs on cancel or error. CreateXmlFile also
    ''' requests mode "ul" rather than "ulNoGui" for backups while it is False.
    ''' </summary>
    Private m_AutoBakSVFlag As Boolean = False
    ''' <summary>
    '''自動バックアップフラグ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutoBakSVFlag() As Boolean
        Get
            Return m_AutoBakSVFlag
        End Get
        Set(ByVal value As Boolean)
            m_AutoBakSVFlag = value
        End Set
    End Property

    '// 定数定義

    'ゆりかご用フォルダパス
    Public Const YuriFolder As String = "\PAPBACK\YURIDATA\"
    '通信指示Fパス
    Public Const YuriCommunication As String = "Backup\DORVERA\"

    '// 定数定義
    '//ゆりかご用ファイル名
    Public Const YuriFileName As String = "PAPWinbac_"
    'ファイル拡張子(バックアップファイル)
    Public Const extensionZip As String = ".ZIP"
    ''' <summary>
    ''' FileDecoding builds "PAPWinbac_&lt;StId&gt;_&lt;StComno&gt;.ESY" from YuriFileName and this
    ''' extension. It then swaps .ESY for .ZIP to name the decrypted copy.
    ''' </summary>
    Public Const extensionEsy As String = ".ESY"

    '//戻り値定数定義
    Public Const StatusOK As Integer = &H0        '// 正常
    ''' <summary>
    ''' Return values of DorveraCommunication. ESMCOMM results are mapped onto these numbers.
    ''' </summary>
    Public Const StatusStop As Integer = &H1        '// 中断
    ''' <summary>
    ''' StatusErr is also what DorveraCommunication returns directly for each failure it detects
    ''' itself, such as a missing instruction directory or a file it cannot delete.
    ''' </summary>
    Public Const StatusErr As Integer = &H2        '// 異常
    ''' <summary>
    ''' Nothing in this class returns StatusFile by name. It arises only when ESMCOMM reports
    ''' RESULT=3, which the 1/2 swap near the end of DorveraCommunication leaves untouched.
    ''' </summary>
    Public Const StatusFile As Integer = &H3        '// ファイルなし

    ''' <summary>
    ''' Carries every value for one request. The text channel writes StKeyname as the first line and
    ''' then PARAM through DATE as prefixed lines. The XML channel uses only StKaiID, StPass,
    ''' StName, StDocname and StComment, taking its login ID from StKaiID instead of StId.
    ''' </summary>
    Public Structure CommTextStructure
        'HEADER
        Public StKeyname As String 'HEADER
        Public StParam As String 'PARAM
        Public StId As String 'ID
        Public StPass As String 'PASS
        Public StComno As String 'COMNO
        Public StDocname As String 'DOCNAME
        Public StComment As String 'COMMENT
        Public StPerson As String 'PERSON
        Public StName As String ' NAME
        Public StDate As String ' DATE
        Public StKaiID As String ' 開発部ID 
    End Structure
    ''' <summary>
    ''' XmlSerializer writes each public field as a child element named after the field, in
    ''' declaration order, under a SystemLinkParam root. The public parameterless constructor is
    ''' required for the serializer to handle the type. A string field left Nothing is omitted from
    ''' the output.
    ''' </summary>
    <System.Xml.Serialization.XmlRoot()> _
    Public Class SystemLinkParam
        Public Sub New()
            MyBase.new()
        End Sub
        <System.Xml.Serialization.XmlElement()> _
        Public Mode As String
        <System.Xml.Serialization.XmlElement()> _
        Public UserId As String = String.Empty
        <System.Xml.Serialization.XmlElement()> _
        Public Password As String = String.Empty
        <System.Xml.Serialization.XmlElement()> _
        Public LogSaveSpan As Integer = 0
        <System.Xml.Serialization.XmlElement()> _
        Public Param1 As String = String.Empty
        <System.Xml.Serialization.XmlElement()> _
        Public Param2 As String = String.Empty
        <System.Xml.Serialization.XmlElement()> _
        Public Param3 As String = String.Empty
    End Class


    Public Const Document As String = "e－PAPバックアップデータ"
    Public Const ShikibetsuNo As String = "識別番号："

    '処理区分
    Public Const ShoriKbnBackup As String = "BACKUP"
    Public Const ShoriKbnRestore As String = "RESTORE"
    Public Const ShoriKbnDelete As String = "DELETE"
    ''' <summary>
    ''' DELETEAFTER has no case in CreateXmlFile or GetErrID, and the text channel builds no
    ''' result-file list for it. Of these four kinds, only BACKUP, RESTORE and DELETE get a Mode,
    ''' message IDs and result files.
    ''' </summary>
    Public Const ShoriKbnDeleteAfter As String = "DELETEAFTER"

    ''' <summary>
    ''' Each Comm prefix is joined to its field value to form one KEY=value line of COMM.TXT; for
    ''' example "ID=" &amp; "A123" gives "ID=A123". CommResult is only read back, from a RESULT=
    ''' line in that same file.
    ''' </summary>
    Public Const CommParam As String = "PARAM="
    Public Const CommID As String = "ID="
    Public Const CommPass As String = "PASS="
    Public Const CommComno As String = "COMNO="
    Public Const CommDocname As String = "DOCNAME="
    Public Const CommComment As String = "COMMENT="
    Public Const CommPerson As String = "PERSON="
    Public Const CommName As String = "NAME="
    Public Const CommDate As String = "DATE="
    Public Const CommResult As String = "RESULT="

    ' ゆりかご側ファイル
    Public Const EsmcommExeFileName As String = "ESMCOMM.EXE"
    ''' <summary>
    ''' COMM.TXT is written into the instruction directory and passed to ESMCOMM.EXE, which is
    ''' started from that same directory.
    ''' </summary>
    Public Const CommTextFileName As String = "COMM.TXT"
#If CLASSIFICATION_EPAP Then
    ''' <summary>
    ''' CLASSIFICATION_EPAP or CLASSIFICATION_ONLYba selects the login result file name and the
    ''' three Key headers. With neither symbol defined, these constants are not declared and the
    ''' code that uses BackupLoginFileName does not compile.
    ''' </summary>
    Public Const BackupLoginFileName As String = "BackupLogin.TXT"
#ElseIf CLASSIFICATION_ONLYba Then
    Public Const BackupLoginFileName As String = "BackupLoginOnlyBa.TXT"
#End If
    ''' <summary>
    ''' For BACKUP, DBUPDATE.TXT is a second result file alongside the login file, as DBDELETE.TXT
    ''' is for DELETE. RESTORE watches only its login file.
    ''' </summary>
    Public Const DbUpdateFileName As String = "DBUPDATE.TXT"
    Public Const RestoreLoginFileName As String = "RestoreLogin.TXT"
    Public Const DeleteLoginFileName As String = "DeleteLogin.TXT"
    Public Const DbDeleteFileName As String = "DBDELETE.TXT"
#If CLASSIFICATION_EPAP Then
    Public Const KeyBackup As String = "[ゆりかごバックアップ]"
    Public Const KeyRestore As String = "[ゆりかご復旧]"
    Public Const KeyDelete As String = "[ゆりかご削除]"
#ElseIf CLASSIFICATION_ONLYba Then
    'Ver10 BackupOnly対応
    Public Const KeyBackup As String = "[ゆりかごのみバックアップ]"
    Public Const KeyRestore As String = "[ゆりかごのみ復旧]"
    Public Const KeyDelete As String = "[ゆりかごのみ削除]"
#End If

    ''' <summary>
    ''' ゆりかご通信処理
    ''' </summary>
    ''' <param name="yuriShoriKbn">処理区分(BACKUP,RESTORE,DELETE)</param>
    ''' <param name="commText">各種パラメータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DorveraCommunication(ByVal MyForm As FormBase, ByVal yuriShoriKbn As String, _
                      ByVal commText As CommTextStructure) As Integer
        ' Returns StatusOK, StatusStop or StatusErr, or in the text channel any other number
        ' ESMCOMM reports. Exceptions inside the outer Try reach the caller instead of being
        ' turned into a status.
        Const METHOD_NAME As String = "DorveraCommunication"
        Dim cmBackupInfoLogic As New ServiceGateway.CmmBackupInfoLogicGW
        Dim dr As DataRow

        Dim strComTextFileName As String
        Dim strComTextFileData As String
        Dim strCommunicationInstrDir As String
        Dim strResultFile() As String
        Dim failCount As Integer
        Dim objWefComTextFile As IO.StreamWriter
        Dim objStreamComTextFile As IO.FileStream

        Dim strResultTextFile As String
        Dim strTextData As String = ""
        Dim strErrCodeMsg As String

        Dim stResultTextInfo As CommTextStructure

        Dim StrCommand As String
        Dim IntReturn As Integer

        Try
            ' Only the first row of the backup-info table is read, so the query must return at
            ' least one row. Its BackupSakiKbn decides the channel here and again at the two later
            ' checks.
            dr = cmBackupInfoLogic.GetCmmBackupInfoLogic(MyForm.UserContext).CmmBackupInfoDataDs.Tables(0).Rows(0)
            '指示通信フォルダパス=ePAPフォルダ+"Backup¥Dorvera"
            'ePAPフォルダ取得
            If NullReplace.NInt(dr("BackupSakiKbn")) = 2 Then
                ' For value 2 the instruction directory is the user's application-data folder plus
                ' "oazukari(e-pap)". CreateDirectory makes it if absent, so once that succeeds the
                ' existence check below passes for this channel.
                strCommunicationInstrDir = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\oazukari(e-pap)\"
                IO.Directory.CreateDirectory(strCommunicationInstrDir)
                strComTextFileName = strCommunicationInstrDir & "SystemLinkParam.xml"
            Else
                strCommunicationInstrDir = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
                ' A separator is added only when the registry value lacks one. Example: "C:\ePAP"
                ' becomes "C:\ePAP\Backup\DORVERA\".
                If Right(strCommunicationInstrDir, 1) = "\" Then
                    strCommunicationInstrDir += YuriCommunication
                Else
                    strCommunicationInstrDir += "\" + YuriCommunication
                End If
                strComTextFileName = strCommunicationInstrDir + CommTextFileName
            End If
            '指示通信フォルダが存在しない場合
            If IO.Directory.Exists(strCommunicationInstrDir) = False Then
                If yuriShoriKbn.Trim.Equals(ShoriKbnBackup) Then
                    CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり所の通信指示ファイルの保存場所が存在しません。", "")
                End If
                Return StatusErr
            End If

            '通信指示テキストファイルの存在を確認後、存在したら削除
            If IO.File.Exists(strComTextFileName) = True Then
                Try
                    IO.File.Delete(strComTextFileName)
                Catch ex As Exception
                    'エラー
                    Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
                    If yuriShoriKbn.Trim.Equals(ShoriKbnBackup) Then
                        'おあず側のログが存在しない場合、WEB側にログ記載(通信指示ファイル削除失敗のため)
                        CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり所の通信指示ファイルの削除に失敗しました。", "")
                    End If
                    Return StatusErr
                End Try
            End If

            If NullReplace.NInt(dr("BackupSakiKbn")) = 2 Then
                'バックアップオアズカリ世側にXMLファイル作成
                CreateXmlFile(commText, yuriShoriKbn)

                'バックアップシステムの通信結果ファイルの存在を確認後、存在したら削除
                ReDim Preserve strResultFile(0)
                strResultFile(0) = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\oazukari(e-pap)\SystemLinkResult.xml"
            Else
                '通信指示テキストファイル作成
                ' StreamWriterのコンストラクタをFileStreamを引数に、引数を1バイト文字という設定にする。
                objStreamComTextFile = IO.File.OpenWrite(strComTextFileName)

                Try
                    ' Encoding.Default writes COMM.TXT in the system ANSI code page. The read-back
                    ' after ESMCOMM uses the same encoding.
                    objWefComTextFile = New IO.StreamWriter(objStreamComTextFile, System.Text.Encoding.Default)
                    ' Line order is fixed: header first, then PARAM, ID, PASS, COMNO, DOCNAME,
                    ' COMMENT, PERSON, NAME and DATE. StKaiID is not written in this channel.
                    objWefComTextFile.WriteLine(commText.StKeyname)   'ヘッダー
                    objWefComTextFile.WriteLine(CommParam & commText.StParam)  'パラメータ
                    objWefComTextFile.WriteLine(CommID & commText.StId)     'ID
                    objWefComTextFile.WriteLine(CommPass & commText.StPass)  'パスワード
                    objWefComTextFile.WriteLine(CommComno & commText.StComno)  '連携先COMNO
                    objWefComTextFile.WriteLine(CommDocname & commText.StDocname) 'DOCNAME
                    objWefComTextFile.WriteLine(CommComment & commText.StComment) 'COMMENT
                    objWefComTextFile.WriteLine(CommPerson & commText.StPerson) 'PERSON
                    objWefComTextFile.WriteLine(CommName & commText.StName) 'NAME
                    objWefComTextFile.WriteLine(CommDate & commText.StDate) 'DATE
                Finally
                    ' Closing the writer flushes its buffer to the stream before the stream itself
                    ' is closed.
                    objWefComTextFile.Close()
                    objStreamComTextFile.Close()
                End Try

                ' BACKUP and DELETE each watch two result files and RESTORE one. For any other
                ' kind the array stays unassigned in this channel.
                If yuriShoriKbn = ShoriKbnBackup Then
                    '通信結果ファイルが格納されているファルダを指定
                    'ゆりかご通信情報のパスでシステム通信結果ファイルを検索してエクセルファイルを削除する
                    ReDim Preserve strResultFile(1)
                    strResultFile(0) = strCommunicationInstrDir + BackupLoginFileName
                    strResultFile(1) = strCommunicationInstrDir + DbUpdateFileName
                ElseIf yuriShoriKbn = ShoriKbnRestore Then
                    '通信結果ファイルが格納されているファルダを指定
                    'ゆりかご通信情報のパスでシステム通信結果ファイルを検索してエクセルファイルを削除する
                    ReDim Preserve strResultFile(0)
                    strResultFile(0) = strCommunicationInstrDir + RestoreLoginFileName
                ElseIf yuriShoriKbn = ShoriKbnDelete Then
                    '通信結果ファイルが格納されているファルダを指定
                    'ゆりかご通信情報のパスでシステム通信結果ファイルを検索してエクセルファイルを削除する
                    ReDim Preserve strResultFile(1)
                    strResultFile(0) = strCommunicationInstrDir + DeleteLoginFileName
                    strResultFile(1) = strCommunicationInstrDir + DbDeleteFileName
                End If
            End If
            '通信指示テキストファイル作成完了後、存在を確認
            If IO.File.Exists(strComTextFileName) = False Then
                If yuriShoriKbn.Trim.Equals(ShoriKbnBackup) Then
                    'おあず側のログが存在しない場合、WEB側にログ記載(通信指示ファイル作成失敗のため)
                    CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり所の通信指示ファイルの作成に失敗しました。", "")
                End If
                Return StatusErr
            End If

            ' Old result files are removed before the tool runs, so the XML channel cannot read a
            ' Code left from an earlier run. Any file that cannot be deleted aborts with StatusErr
            ' before the tool is started.
            For failCount = 0 To strResultFile.Length - 1
                If IO.File.Exists(strResultFile(failCount)) = True Then
                    Try
                        IO.File.Delete(strResultFile(failCount))
                    Catch ex As Exception
                        'エラー
                        If yuriShoriKbn.Trim.Equals(ShoriKbnBackup) Then
                            'おあず側のログが存在しない場合、WEB側にログ記載(通信指示ファイル作成失敗例外エラーのため)
                            CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり所の通信結果ファイルを削除中に例外エラーが発生しました。" & vbNewLine & ex.Message, "")
                        End If
                        Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
                        Return StatusErr
                    End Try
                End If
            Next

            If NullReplace.NInt(dr("BackupSakiKbn")) = 2 Then

                If yuriShoriKbn.Trim.Equals(ShoriKbnBackup) Then
                    ':Rem ADD START PAPの場合、ログの出力先がPAP_ErrLog.TXTであるため記述を追加
                    LogUtil.Instance.PutBackupLog("データお預かり所", "データ転送開始", "データお預かり所へのデータ転送を開始しました。 ")
                End If
                ' 通信処理をDLLからLocalTool.exeへ変更
                CmmCommon.procStart(RegUtil.GetSettingString("ePAPFolder", "SystemInfo") + "\Tools\JalnorexHiroba\Oazukari\LocalToolEPap.exe", "")

                ' The Code element carries the tool's outcome text, such as "NOR_END", "CANCEL" or
                ' an "ERR_" code.
                strTextData = CmmCommon.GetXMLValue(strResultFile(0), "Code")


                If yuriShoriKbn.Trim.Equals(ShoriKbnBackup) Then
                    ':Rem ADD START PAPの場合、ログの出力先がPAP_ErrLog.TXTであるため記述を追加
                    LogUtil.Instance.PutBackupLog("データお預かり所", "データ転送終了", "データお預かり所へのデータ転送を終了しました。")
                End If
                ' GetErrID turns that text and the request kind into one message ID, used for both
                ' the backup log text and the dialog. For example, "ERR_MISS_LOGIN" gives
                ' "BAK_ERR_Login".
                strErrCodeMsg = GetErrID(strTextData, yuriShoriKbn)
                ' The comparison ignores case and surrounding spaces, so " nor_end " counts as
                ' success. "CANCEL" becomes StatusStop, and every other text, including an
                ' unlisted code, becomes StatusErr.
                If strTextData.Trim.ToUpper.Equals("NOR_END") Then
                    IntReturn = StatusOK
                Else
                    Dim msgLogic As New Framework.UI.ServiceGateway.FwkMessageInfoLogicGW
                    If strTextData.Trim.ToUpper.Equals("CANCEL") Then
                        IntReturn = StatusStop
                        If yuriShoriKbn.Trim.Equals(ShoriKbnBackup) Then
                            'おあず側のログでエラーまたは中断の場合
                            CmmCommon.WriteBackupLogLastChk("データお預かり所", "中断", "データお預かり所のデータ転送処理を中断しました。" & vbNewLine & msgLogic.GetMessageInfo(MyForm.UserContext, strErrCodeMsg, "", "", "", "", "", "").MessageContents, "")
                        End If
                        ' With AutoBakSVFlag True the dialog is skipped, but the BACKUP log entry
                        ' above is still written.
                        If AutoBakSVFlag = False Then
                            UIUtil.ShowMessage(MyForm.UserContext, strErrCodeMsg, "", "", "", "", "", "")
                        End If
                    Else 'ERR
                        IntReturn = StatusErr
                        If yuriShoriKbn.Trim.Equals(ShoriKbnBackup) Then
                            'おあず側のログでエラーまたは中断の場合
                            CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり所のデータ転送処理中にエラーが発生しました。" & vbNewLine & msgLogic.GetMessageInfo(MyForm.UserContext, strErrCodeMsg, "ErrCode", strTextData & ":", "", "", "", "").MessageContents, "")
                        End If
                        If AutoBakSVFlag = False Then
                            ' The error dialog gets the raw code text, followed by two line
                            ' breaks, as a substitution value next to the message ID.
                            UIUtil.ShowMessage(MyForm.UserContext, strErrCodeMsg, "ErrCode", strTextData & vbNewLine & vbNewLine, "", "", "", "")
                        End If
                    End If
                    msgLogic = Nothing
                End If


            Else
                'ゆりかご通信実行
                strCommand = strCommunicationInstrDir + EsmcommExeFileName
                ' Both paths are quoted so spaces in the directory survive. Wait is True with the
                ' default timeout, so the call blocks until ESMCOMM exits.
                IntReturn = Shell("""" & strCommand & """ """ & strComTextFileName & """", vbNormalFocus, True)

                'ゆりかご通信処理後の通信結果ファイルが存在しない場合
                Dim srReadResultTextFile As IO.StreamReader
                ' The result is read back from COMM.TXT itself, the same file passed to ESMCOMM,
                ' taking the first line that starts with "RESULT=".
                srReadResultTextFile = New IO.StreamReader(strComTextFileName, System.Text.Encoding.Default)
                Try
                    'ツールの戻り値が取得できない場合もあるため、通信結果ファイルよりコードを取得する
                    ':Rem 2012/06/27 テキスト読込中断
                    Dim workCode As String
                    ' Starting at 1 makes a file without any RESULT= line end as StatusErr after
                    ' the swap below.
                    IntReturn = 1
                    While srReadResultTextFile.Peek <> -1
                        workCode = srReadResultTextFile.ReadLine
                        If workCode.StartsWith(CommResult) Then
                            ' A bare "RESULT=" with nothing after it is treated the same as no
                            ' RESULT line.
                            If workCode.Length <= CommResult.Length Then
                                IntReturn = 1
                                Exit While
                            End If
                            ' The text after the prefix is converted to Integer implicitly, so
                            ' "RESULT=2" yields 2. Non-numeric text raises an exception, which the
                            ' outer Catch passes to the caller.
                            IntReturn = workCode.Substring(CommResult.Length)
                            Exit While
                        End If
                    End While
                Finally
                    srReadResultTextFile.Close()
                End Try

                'ESMCOMMの戻り値を合わせる
                If IntReturn = &H1 Then
                    IntReturn = &H2
                ElseIf IntReturn = &H2 Then
                    IntReturn = &H1
                End If

            End If
            '通信指示ファイル削除
            Try
                ' The instruction file is deleted after every completed run in either channel. If
                ' that delete fails, the method returns StatusErr even when the tool reported
                ' success.
                IO.File.Delete(strComTextFileName)
            Catch ex As Exception
                'エラー
                If yuriShoriKbn.Trim.Equals(ShoriKbnBackup) Then
                    'おあず側のログが存在しない場合、WEB側にログ記載(通信指示ファイル作成失敗例外エラーのため)
                    CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり所の通信指示ファイルの削除中にエラーが発生しました。" & vbNewLine & ex.Message, "")
                End If
                Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
                Return StatusErr
            End Try
        Catch fe As IO.FileNotFoundException
            ' Every exception caught here is rethrown, so callers must handle exceptions as well
            ' as status codes.
            Throw fe
        Catch io As IO.IOException
            Throw io
        Catch ex As Exception
            Throw ex
        End Try
        Return IntReturn
    End Function


    ''' <summary>
    ''' ゆりかご復号処理(使わない)
    ''' </summary>
    ''' <param name="commTextInfo">各種パラメータ</param>
    ''' <param name="EncryptionKey">暗号キー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FileDecoding(ByVal commTextInfo As CommTextStructure, ByVal EncryptionKey As String) As Integer
        ' Decrypts and unpacks a backup found in the folder named by StName. For example, StName
        ' "E:\USB", StId "A1" and StComno "7" give "E:\USB\PAPWinbac_A1_7.ESY"; it is decoded with
        ' EncryptionKey to "E:\USB\PAPWinbac_A1_7.ZIP" and extracted into "E:\USB\". A missing
        ' folder or file, a failed extraction or a leftover ZIP each return StatusErr, and
        ' exceptions are rethrown.
        Const METHOD_NAME As String = "FileDecoding"
        Try
            Dim zipUtils As New Jalnorex.Ixvorio.Framework.Library.ZipUtil
            Dim yuriUsbDir As String = commTextInfo.StName & "\" 'ゆりかご用USBフォルダ格納
            Dim zenePAPDir As String '解答先指定先 
            Dim EncFile As String 'エンコードファイル 
            Dim DeFile As String 'デコードファイル 
            Dim sysComSanNo As String 'システム通信日付部分 



            zenePAPDir = yuriUsbDir
            If IO.Directory.Exists(zenePAPDir) = False Then
                Return StatusErr
            End If

            EncFile = zenePAPDir & YuriFileName & commTextInfo.StId & "_" & commTextInfo.StComno + extensionEsy  'エンコードファイル 


            If IO.File.Exists(EncFile) = False Then
                Return StatusErr
            End If

            'YuriFileがない場合、エラー
            DeFile = EncFile.Replace(extensionEsy, extensionZip) 'デコードファイル 

            '復号化
            Framework.Library.FileEncoder.Decode(EncFile, DeFile, EncryptionKey)

            ' Decode's success is judged only by the ZIP existing afterwards.
            If IO.File.Exists(DeFile) = False Then
                Return StatusErr
            End If

            GC.Collect()
            'UnZip
            If zipUtils.Melt(DeFile, zenePAPDir) = False Then
                GC.Collect()
                Return StatusErr
            End If

            GC.Collect()

            '// PAPBACK解凍フォルダの残り消し 
            IO.File.Delete(DeFile)

            ' The ZIP is removed after extraction, leaving the .ESY file and the extracted
            ' content. If the ZIP survives the delete, the call reports StatusErr.
            If IO.File.Exists(DeFile) = True Then
                Return StatusErr
            End If

        Catch ex As Exception
            Throw ex
        End Try
        Return StatusOK
    End Function

    ''' <summary>
    ''' XML作成
    ''' </summary>
    ''' <param name="ArgComText"></param>
    ''' <param name="ArgShoriKbn"></param>
    ''' <remarks></remarks>
    Private Sub CreateXmlFile(ByVal ArgComText As CommTextStructure, ByVal ArgShoriKbn As String)

        ' Builds SystemLinkParam.xml at the same path DorveraCommunication checks.
        ' FileMode.Create replaces any existing file.
        Const METHOD_NAME As String = "CreateXmlFile"

        Dim sb As New System.Text.StringBuilder()
        Dim fs As System.IO.FileStream = Nothing
        Dim objSystemLinkParam As New SystemLinkParam

        Try

            ' The kind is matched exactly, without Trim or case folding. BACKUP gives "ul", or
            ' "ulNoGui" when AutoBakSVFlag is True; RESTORE gives "dl" and DELETE "del". Any other
            ' text, DELETEAFTER included, leaves Mode Nothing.
            Select Case ArgShoriKbn

                Case ShoriKbnBackup
                    If AutoBakSVFlag = True Then
                        'GUIなしの場合
                        objSystemLinkParam.Mode = "ulNoGui"
                    Else
                        objSystemLinkParam.Mode = "ul"
                    End If

                Case ShoriKbnRestore
                    objSystemLinkParam.Mode = "dl"
                Case ShoriKbnDelete
                    objSystemLinkParam.Mode = "del"
            End Select

            'ログインID
            objSystemLinkParam.UserId = CmmCommon.EncryptString(ArgComText.StKaiID)
            'パスワード
            objSystemLinkParam.Password = CmmCommon.EncryptString(ArgComText.StPass)
            'ログ保存期間
            objSystemLinkParam.LogSaveSpan = 1
            'パラメータ1
            If (ArgShoriKbn.Equals(ShoriKbnDelete) = False) Then
                ' NAME goes to Param1 for every kind except DELETE, while DOCNAME and COMMENT fill
                ' Param2 and Param3 only for BACKUP. A RESTORE request therefore carries only
                ' Param1 and a DELETE request none, with the rest left as empty strings.
                objSystemLinkParam.Param1 = ArgComText.StName
            End If
            'パラメータ2
            If (ArgShoriKbn.Equals(ShoriKbnBackup) = True) Then

                '保存書類名:UTF-8?
                objSystemLinkParam.Param2 = ArgComText.StDocname
            End If
            'パラメータ3
            If (ArgShoriKbn.Equals(ShoriKbnBackup) = True) Then
                'コメント
                objSystemLinkParam.Param3 = ArgComText.StComment
            End If

            'Xmlファイルに出力
            fs = New System.IO.FileStream(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\oazukari(e-pap)\SystemLinkParam.xml", IO.FileMode.Create)
            ' FileMode.Create has already created the file when the serializer runs. If
            ' serialization throws, the Finally block still closes the stream, and
            ' DorveraCommunication receives the exception instead of reaching its file-existence
            ' check.
            Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(SystemLinkParam))
            serializer.Serialize(fs, objSystemLinkParam)

        Catch ex As Exception
            'webログに出力
            CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり所の通信指示ファイルの作成処理中にエラーが発生しました。" & vbNewLine & ex.Message, "")

            'jobスケジューラーログに出力
            Dim objCmmCommon As New CmmCommon
            ' Unlike the log calls in DorveraCommunication, this error logging runs for every
            ' request kind, not only BACKUP.
            objCmmCommon.PubSubWriteLog(ex, "")
            objCmmCommon = Nothing
            ' The error is written to the web log and the scheduler log before being rethrown to
            ' DorveraCommunication, which passes it on.
            Throw ex
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' メッセージID取得
    ''' </summary>
    ''' <param name="ArgErrCode">エラーコード</param>
    ''' <param name="ArgShoriKbn">処理区分</param>
    ''' <returns>メッセージID</returns>
    ''' <remarks></remarks>
    Private Function GetErrID(ByVal ArgErrCode As String, ByVal ArgShoriKbn As String) As String

        ' Maps the tool's code text to a message ID, upper-casing and trimming both arguments, so
        ' "cancel" with "restore" gives "BAK_Dl_Cancel". A kind-dependent code returns Nothing
        ' when the kind has no case, e.g. "ERR_FTP_URL" with DELETE. Any unlisted code also
        ' returns Nothing, since the function then ends without a Return.
        Const METHOD_NAME As String = "GetErrID"


        Select Case ArgErrCode.ToUpper.Trim
            Case "NOR_END"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_END"
                    Case ShoriKbnRestore
                        ' NOR_END for RESTORE returns an empty string rather than a BAK_ ID.
                        Return ""
                    Case ShoriKbnDelete
                        Return "BAK_Del_END"
                End Select

            Case "CANCEL"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_Up_Cancel"
                    Case ShoriKbnRestore
                        Return "BAK_Dl_Cancel"
                    Case ShoriKbnDelete
                        Return "BAK_Del_Cancel"
                End Select

            ' Multiple-start and maintenance codes map to one ID whatever the kind.
            Case "ERR_MULTIPLE_START"
                Return "BAK_Tool_Jufuku"

            Case "ERR_MAINTENANCE"
                Return "BAK_ERR_MAINTENANCE"

            ' Parameter-file, ticket, FTP-connection and fatal errors all collapse into the
            ' generic processing ID for the kind: Up for BACKUP, Dl for RESTORE, Del for DELETE.
            Case "ERR_PARAM_FILE_NOTFOUND"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_ERR_UpShori"
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlShori"
                    Case ShoriKbnDelete
                        Return "BAK_ERR_DelShori"
                End Select

            Case "ERR_PARAM_FILE_FORMAT"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_ERR_UpShori"
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlShori"
                    Case ShoriKbnDelete
                        Return "BAK_ERR_DelShori"
                End Select

            Case "ERR_UPLOAD_FILE_NOTFOUND"
                Return "BAK_ERR_UpNoFile"
            Case "ERR_UPLOAD_FILE_0_BYTE"
                Return "BAK_ERR_UpFile0Byte"
            Case "ERR_DOWNLOAD_PATH_NOTFOUND"
                Return "BAK_ERR_Dl_NoPath"
            Case "ERR_INTERNET_CONNECTION"
                Return "BAK_ERR_NoInternet"

            Case "ERR_MISS_LOGIN"
                Return "BAK_ERR_Login"

            Case "ERR_MISS_TICKET"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_ERR_UpShori"
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlShori"
                    Case ShoriKbnDelete
                        Return "BAK_ERR_DelShori"
                End Select

            Case "ERR_SHORT_CAPACITY"
                Return "BAK_ERR_NoCapacity"
            Case "ERR_FOLDER_NOTFOUND"
                Return "BAK_ERR_NoFolder"

            ' ERR_FILE_NOTFOUND has no BACKUP case, so a backup that receives it gets Nothing.
            Case "ERR_FILE_NOTFOUND"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlNoFile"
                    Case ShoriKbnDelete
                        Return "BAK_ERR_DelNoFile"
                End Select

            ' The two disk-full codes are fixed by which side is full: ERR_DISK_FULL maps to the
            ' upload ID and ERR_LOCAL_DISK_FULL to the download ID, whatever the kind.
            Case "ERR_DISK_FULL"
                Return "BAK_ERR_UpNoDisk"
            Case "ERR_LOCAL_DISK_FULL"
                Return "BAK_ERR_DlNoDisk"

            ' The FTP codes from here on have no DELETE case.
            Case "ERR_FTP_FILE_VIRUS"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_ERR_UpVirus"
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlVirus"
                End Select
            Case "ERR_FTP_URL"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_ERR_UpShori"
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlShori"
                End Select
            Case "ERR_FTP_CONNECTION"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_ERR_UpShori"
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlShori"
                End Select
            Case "ERR_FTP_SEND"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_ERR_UpShori"
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlShori"
                End Select
            Case "ERR_FTP_FILE_ACCESS"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_ERR_UpShori"
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlShori"
                End Select
            Case "ERR_FATAL"
                Select Case ArgShoriKbn.ToUpper.Trim
                    Case ShoriKbnBackup
                        Return "BAK_ERR_UpShori"
                    Case ShoriKbnRestore
                        Return "BAK_ERR_DlShori"
                    Case ShoriKbnDelete
                        Return "BAK_ERR_DelShori"
                End Select
        End Select

    End Function

End Class
