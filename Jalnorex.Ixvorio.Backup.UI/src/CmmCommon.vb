Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports System.Text
Imports System.Text.RegularExpressions
Imports ICSharpCode.SharpZipLib.Zip
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway

''' <summary>
''' The backup screens' common helper, written from its callers: era dates (wareki written
''' "令和06.04.01", year forms "令和06年" / "令和06年度"), the backup log (DBBackup.log through
''' LogUtil), drives and folders, processes and services, zip, CRC and XML, the My Number log.
''' </summary>
Public Class CmmCommon

#Region "Eras"
    Private Shared ReadOnly EraNames As String() = {"明治", "大正", "昭和", "平成", "令和"}
    Private Shared ReadOnly EraLetters As String() = {"M", "T", "S", "H", "R"}
    Private Shared ReadOnly EraStarts As Date() = {#9/8/1868#, #7/30/1912#, #12/25/1926#, #1/8/1989#, #5/1/2019#}
    Private Shared ReadOnly WarekiPattern As New Regex("^\s*(明治|大正|昭和|平成|令和|[MTSHRmtshr])\s*(元|\d{1,2})\s*(?:年度|年分|年)?\s*(?:[./／年]\s*(\d{1,2})\s*[./／月]?\s*(?:(\d{1,2})\s*日?)?)?\s*$")

    ''' <summary>Drive types as GetDriveType returns them.</summary>
    Public Enum DRIVETYPE
        DRIVE_UNKNOWN = 0
        DRIVE_NO_ROOT_DIR = 1
        DRIVE_REMOVABLE = 2
        DRIVE_FIXED = 3
        DRIVE_REMOTE = 4
        DRIVE_CDROM = 5
        DRIVE_RAMDISK = 6
    End Enum

    Private Shared Function EraIndex(ByVal d As Date) As Integer
        For i As Integer = EraStarts.Length - 1 To 0 Step -1
            If d >= EraStarts(i) Then Return i
        Next
        Return 0
    End Function

    ''' <summary>A date in era notation: kbn 0 "令和06.04.01", 1 "令和06年", 2 "令和06年度"; "" for no date.</summary>
    Public Shared Function ChgWareki(ByVal value As Object, ByVal kbn As Integer) As String
        Dim d As Date = NullReplaceDate(value)
        If d = Date.MinValue Then Return ""
        Dim i As Integer = EraIndex(d)
        Dim era As String = EraNames(i) & (d.Year - EraStarts(i).Year + 1).ToString("00")
        Select Case kbn
            Case 1 : Return era & "年"
            Case 2 : Return era & "年度"
            Case Else : Return era & "." & d.ToString("MM.dd")
        End Select
    End Function

    ''' <summary>A date in era (or western) notation back to a date; a year alone gives 1 January. Date.MinValue when it is none.</summary>
    Public Shared Function ChgSeireki(ByVal value As Object) As Date
        Dim text As String = DelOldEra(value)
        Dim m As Match = WarekiPattern.Match(text)
        If Not m.Success Then Return NullReplaceDate(text)
        Dim i As Integer = Array.IndexOf(EraNames, m.Groups(1).Value)
        If i < 0 Then i = Array.IndexOf(EraLetters, m.Groups(1).Value.ToUpperInvariant())
        Dim year As Integer = EraStarts(i).Year + If(m.Groups(2).Value = "元", 1, CInt(m.Groups(2).Value)) - 1
        Dim month As Integer = If(m.Groups(3).Success, CInt(m.Groups(3).Value), 1)
        Dim day As Integer = If(m.Groups(4).Success, CInt(m.Groups(4).Value), 1)
        Try
            Return New Date(year, month, day)
        Catch ex As ArgumentOutOfRangeException
            Return Date.MinValue
        End Try
    End Function

    ''' <summary>
    ''' An era date (or a date) for display: eraKbn 0 letter ("R06"), otherwise the era name ("令和06");
    ''' digitKbn 3 the year and suffix ("令和06年分"), otherwise the whole date ("令和06.04.01"): the
    ''' client lists' period cells are read back with ChgSeireki, and a restore finds the client again
    ''' by its period's start date. flag is taken as the callers give it.
    ''' </summary>
    Public Shared Function ChgFormatWareki(ByVal value As Object, ByVal eraKbn As Integer, ByVal digitKbn As Integer, ByVal flag As Boolean, ByVal suffix As String) As String
        Dim d As Date = ChgSeireki(value)
        If d = Date.MinValue Then Return ""
        Dim i As Integer = EraIndex(d)
        Dim era As String = If(eraKbn = 0, EraLetters(i), EraNames(i)) & (d.Year - EraStarts(i).Year + 1).ToString("00")
        Return If(digitKbn = 3, era & suffix, era & "." & d.ToString("MM.dd"))
    End Function

    ''' <summary>
    ''' A date in western notation, "yyyy/MM/dd": the history rows and the client info files of a
    ''' client backup read it back as a date (CDate). kbn, yearOnly and suffix are taken as the callers give them.
    ''' </summary>
    Public Shared Function ChgFormatSeireki(ByVal value As Object, Optional ByVal kbn As Integer = 0, Optional ByVal yearOnly As Boolean = False, Optional ByVal suffix As String = "") As String
        Dim d As Date = NullReplaceDate(value)
        If d = Date.MinValue Then Return ""
        Return d.ToString("yyyy/MM/dd")
    End Function

    ''' <summary>0 a western date, 1 an era date, -1 neither.</summary>
    Public Shared Function ChkWarekiSeireki(ByVal value As String) As Integer
        If WarekiPattern.IsMatch(DelOldEra(value)) Then Return 1
        If IsDate(value) Then Return 0
        Return -1
    End Function

    ''' <summary>The text without a bracketed old-era form ("令和元年(平成31年)") and without a trailing 年度/年分/年.</summary>
    Public Shared Function DelOldEra(ByVal value As Object) As String
        Dim text As String = Regex.Replace(NullReplace.NStr(value), "[（(].*?[)）]", "").Trim()
        Return Regex.Replace(text, "(年度|年分|年)$", "")
    End Function

    ''' <summary>value as a date; Date.MinValue for Nothing, DBNull or text that is no date.</summary>
    Public Shared Function NullReplaceDate(ByVal value As Object) As Date
        If value Is Nothing OrElse IsDBNull(value) Then Return Date.MinValue
        If TypeOf value Is Date Then Return CDate(value)
        If IsDate(value) Then Return CDate(value)
        Dim text As String = value.ToString()
        If WarekiPattern.IsMatch(DelOldEra(text)) Then Return ChgSeireki(text)
        Return Date.MinValue
    End Function

    ''' <summary>The time of day "HH:mm:ss".</summary>
    Public Shared Function GetHorMinSec(ByVal value As Object, ByVal kbn As Integer, ByVal flag As Boolean) As String
        Dim d As Date = NullReplaceDate(value)
        If d = Date.MinValue Then Return ""
        Return d.ToString("HH:mm:ss")
    End Function

    ''' <summary>The business year a client's period is named by: the year it starts in.</summary>
    Public Shared Function GetFromJigyoNen(ByVal fromValue As Object, ByVal toDate As Date, ByVal hojinKojinKbn As Integer, ByVal kbn As Integer) As Integer
        Dim fromDate As Date = NullReplaceDate(fromValue)
        Return If(fromDate = Date.MinValue, toDate.Year, fromDate.Year)
    End Function
#End Region

#Region "Backup log"
    Private Shared s_BackupStart As Date = Date.Now

    ''' <summary>Adds a line to DBBackup.log, unless skipAfterStatus is given and the last line has that status.</summary>
    Public Shared Sub WriteBackupLogLastChk(ByVal backupSaki As String, ByVal status As String, ByVal message As String, ByVal skipAfterStatus As String)
        If Not String.IsNullOrEmpty(skipAfterStatus) AndAlso LogUtil.Instance.GetLogLastLineValue(LogUtil.LogColNum.Status) = skipAfterStatus Then Return
        LogUtil.Instance.PutBackupLog(backupSaki, status, message.Replace("{", "{{").Replace("}", "}}"))
    End Sub

    ''' <summary>Replaces the last line of DBBackup.log when it has the same status (a wait that goes on), else adds one as WriteBackupLogLastChk.</summary>
    Public Shared Sub WriteBackupLogLastUpd(ByVal backupSaki As String, ByVal status As String, ByVal message As String, ByVal skipAfterStatus As String)
        If LogUtil.Instance.GetLogLastLineValue(LogUtil.LogColNum.Status) = status Then
            LogUtil.Instance.PutLastReplaceLog(backupSaki, status, message)
        Else
            WriteBackupLogLastChk(backupSaki, status, message, skipAfterStatus)
        End If
    End Sub

    ''' <summary>kbn 0: value is the start time of a backup; otherwise value names the time taken since, which goes to the log.</summary>
    Public Shared Sub WriteDBBackupTime(ByVal kbn As Object, ByVal value As Object)
        If IsNumeric(kbn) AndAlso CInt(kbn) = 0 Then
            s_BackupStart = NullReplaceDate(value)
            Return
        End If
        Dim start As Date = If(IsNumeric(kbn), s_BackupStart, NullReplaceDate(kbn))
        Dim took As TimeSpan = Date.Now - start
        LogUtil.Instance.PutBackupLog("", "所要時間", NullReplace.NStr(value) & " " & took.ToString("hh\:mm\:ss"))
    End Sub

    ''' <summary>Notes in the program log that a backup job started (kbn 0, with its ShoriKbn) or that a backup made for a delete was written (kbn 1).</summary>
    Public Shared Sub CreateDeleteBackupExec(ByVal kbn As Integer, ByVal shoriKbn As String)
        Logger.Instance.WriteLine(LogLevel.Info, "Backup exec {0} {1}", kbn, shoriKbn)
    End Sub

    ''' <summary>DataListSituation.TXT (0) or ProgramListSituation.TXT (1) in the ePAP Backup\TEMP folder.</summary>
    Public Shared Function GetDLSFilePath(ByVal kbn As Integer) As String
        Dim folder As String = Path.Combine(RegUtil.GetSettingString("ePAPFolder", "SystemInfo"), "Backup", "TEMP")
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, If(kbn = 1, "ProgramListSituation.TXT", "DataListSituation.TXT"))
    End Function
#End Region

#Region "Messages and My Number log"
    ''' <summary>The message of the message master with one KEY/value pair.</summary>
    Public Shared Function ShowMessage(ByVal ctx As UserContextData, ByVal messageID As String, ByVal key As String, ByVal value As String) As DialogResult
        Return UIUtil.ShowMessage(ctx, messageID, If(key, ""), If(value, ""))
    End Function

    ''' <summary>A message given as "ID,1:value,2:value" (keys 1, 2, 3).</summary>
    Public Shared Function MsgShow(ByVal ctx As UserContextData, ByVal message As String) As DialogResult
        Dim parts As String() = message.Split(","c)
        Dim kv As String() = {"", "", "", "", "", ""}
        For i As Integer = 1 To Math.Min(parts.Length - 1, 3)
            Dim p As Integer = parts(i).IndexOf(":"c)
            kv((i - 1) * 2) = If(p < 0, CStr(i), parts(i).Substring(0, p))
            kv((i - 1) * 2 + 1) = parts(i).Substring(p + 1)
        Next
        Return UIUtil.ShowMessage(ctx, parts(0), kv(0), kv(1), kv(2), kv(3), kv(4), kv(5))
    End Function

    ''' <summary>Writes an entry of the My Number access log (the program log).</summary>
    Public Shared Sub MyNumLogRegist(ByVal ctx As UserContextData, ByVal shori As Object, ByVal naiyo As Object, ByVal komonsakiID As Object, ByVal komonsakiName As Object)
        Logger.Instance.WriteLine(LogLevel.Info, "MyNumberLog user={0} {1} {2} client={3} {4}", ctx.User.UserID, shori, naiyo, komonsakiID, komonsakiName)
    End Sub

    ''' <summary>The menu name of the My Number log for a job.</summary>
    Public Shared Function GetMyNumLogShori(ByVal shoriKbn As String) As String
        Return "バックアップ復旧"
    End Function

    ''' <summary>The action of the My Number log for a per-client job (BACKUP, RESTORE, DELETE).</summary>
    Public Shared Function GetMyNumLogNaiyo(ByVal shoriKbn As String) As String
        Select Case NullReplace.NStr(shoriKbn).Trim().ToUpperInvariant()
            Case "RESTORE" : Return "[復旧]個別手動"
            Case "DELETE" : Return "[削除]個別手動"
            Case Else : Return "[バックアップ]個別手動"
        End Select
    End Function

    ''' <summary>Whether the My Number lock is in use.</summary>
    Public Shared Function CanUseMyNumberLockStatus(ByRef status As FwkConst.MyNumberLockStatus) As Boolean
        Return status = FwkConst.MyNumberLockStatus.HasLockStatus
    End Function
#End Region

#Region "Drives, folders, processes"
    ''' <summary>True on a client terminal (LocalType 2), which keeps no database and runs no scheduled backup.</summary>
    Public Shared Function ChkLocalTypeMB() As Boolean
        Return RegUtil.GetSettingString("LocalType", "SystemInfo") = "2"
    End Function

    ''' <summary>True when the folder lies in a PAPBACK folder of the backup jobs.</summary>
    Public Shared Function ChkOazukariDataFol(ByVal folder As Object) As Boolean
        Return NullReplace.NStr(folder).ToUpperInvariant().Replace("/", "\").Contains("\PAPBACK")
    End Function

    ''' <summary>True when the drive's file system is NTFS.</summary>
    Public Shared Function IsNTFS(ByVal drive As String) As Boolean
        Try
            Return New DriveInfo(drive).DriveFormat = "NTFS"
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Whether the drive of path is of the type asked.</summary>
    Public Shared Function MatchingDrvType(ByVal folder As Object, ByVal type As Object) As Boolean
        Dim text As String = NullReplace.NStr(folder)
        If text.StartsWith("\\") Then Return CInt(type) = DRIVETYPE.DRIVE_REMOTE
        Try
            Dim kind As DRIVETYPE
            Select Case New DriveInfo(Path.GetPathRoot(text)).DriveType
                Case System.IO.DriveType.Removable : kind = DRIVETYPE.DRIVE_REMOVABLE
                Case System.IO.DriveType.Fixed : kind = DRIVETYPE.DRIVE_FIXED
                Case System.IO.DriveType.Network : kind = DRIVETYPE.DRIVE_REMOTE
                Case System.IO.DriveType.CDRom : kind = DRIVETYPE.DRIVE_CDROM
                Case System.IO.DriveType.Ram : kind = DRIVETYPE.DRIVE_RAMDISK
                Case System.IO.DriveType.NoRootDirectory : kind = DRIVETYPE.DRIVE_NO_ROOT_DIR
            End Select
            Return CInt(kind) = CInt(type)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Makes drive\PAPBACK and lets every user change it; False when that fails.</summary>
    Public Shared Function SetFolderAccessSetting(ByVal ctx As Object, ByVal drive As String) As Boolean
        Return MakeOpenFolder(Path.Combine(drive, "PAPBACK"))
    End Function

    ''' <summary>Makes drive\PAPBACK\PRESS and \MELT (the work folders) and lets every user change them; False when that fails.</summary>
    Public Shared Function SetFolderAccessSetting2(ByVal ctx As Object, ByVal drive As String) As Boolean
        Return MakeOpenFolder(Path.Combine(drive, "PAPBACK", "PRESS")) AndAlso MakeOpenFolder(Path.Combine(drive, "PAPBACK", "MELT"))
    End Function

    Private Shared Function MakeOpenFolder(ByVal folder As String) As Boolean
        Try
            Directory.CreateDirectory(folder)
            Dim security As DirectorySecurity = Directory.GetAccessControl(folder)
            security.AddAccessRule(New FileSystemAccessRule(New System.Security.Principal.SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, Nothing),
                FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
            Directory.SetAccessControl(folder, security)
            Return True
        Catch ex As PlatformNotSupportedException
            ' Mono keeps no access lists: the folder is made, open as its file mode allows.
            Return True
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Warn, "Folder access of {0}: {1}", folder, ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The folder of the data backups: custody (backupSaki 0) the custody folder of the program's
    ''' drive, else on the backup drive PAPBACK\DATA (per client) or, for the whole database (method 0),
    ''' where its backup job writes the zip: PAPBACK on a fixed disk of a client machine (remote kbn
    ''' "1"), else the drive itself.
    ''' </summary>
    Public Shared Function GetBackUpDataFolPath(ByVal ctx As Object, ByVal method As Object, ByVal backupSaki As Object) As String
        Dim info As DataRow = New CmmBackupInfoLogicGW().GetCmmBackupInfoLogic(CType(ctx, UserContextData)).CmmBackupInfoDataDs.Tables("CmmBackupInfo").Rows(0)
        If CInt(backupSaki) = 0 Then
            Return Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & NullReplace.NStr(info("DiscernmentID")) & "\"
        End If
        Dim drive As String = NullReplace.NStr(info("BackupDrive"))
        If CInt(method) <> 0 Then Return drive & "\PAPBACK\DATA\"
        Return drive & If(MatchingDrvType(drive, DRIVETYPE.DRIVE_FIXED) AndAlso AccessController.Instance.GetRemoteKbn(CType(ctx, UserContextData)) = "1", "\PAPBACK\", "\")
    End Function

    ''' <summary>Deletes the Hiroba custody work files (*HIROBA*) of the program's drive.</summary>
    Public Shared Sub DelHirobaData(ByVal ctx As Object)
        Dim folder As String = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\"
        If Not Directory.Exists(folder) Then Return
        For Each f As String In Directory.GetFiles(folder, "*HIROBA*", SearchOption.AllDirectories)
            File.Delete(f)
        Next
    End Sub

    ''' <summary>Stops (0), starts (1) or restarts (2) a Windows service; False when it can't.</summary>
    Public Shared Function ServiceStartStop(ByVal kbn As Integer, ByVal serviceName As String) As Boolean
        Try
            Using sc As New ServiceController(serviceName)
                If kbn <> 1 AndAlso sc.Status <> ServiceControllerStatus.Stopped Then
                    sc.Stop()
                    sc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                End If
                If kbn <> 0 Then sc.Start()
            End Using
            Return True
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Warn, "Service {0}: {1}", serviceName, ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>Starts a program and waits until it ends.</summary>
    Public Shared Sub procStart(ByVal exePath As Object, ByVal args As String)
        Using p As Process = Process.Start(NullReplace.NStr(exePath), args)
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>Ends every process of that file name.</summary>
    Public Sub KillProcess(ByVal name As String)
        For Each p As Process In GetProcessesByFileName(name)
            p.Kill()
        Next
    End Sub

    ''' <summary>Whether a process of that file name runs.</summary>
    Public Function ChkProcess(ByVal name As String) As Boolean
        Return GetProcessesByFileName(name).Length > 0
    End Function

    ''' <summary>
    ''' The processes of that file name. Mono names a program's process after the runtime (mono-sgen),
    ''' so where /proc is, the program is the first or (after the runtime) second word of its command line.
    ''' </summary>
    Private Shared Function GetProcessesByFileName(ByVal name As String) As Process()
        If Not Directory.Exists("/proc") Then Return Process.GetProcessesByName(Path.GetFileNameWithoutExtension(name))
        Return Process.GetProcesses().Where(Function(p) CommandLine(p.Id).Take(2).Any(Function(a) String.Equals(Path.GetFileName(a), name, StringComparison.OrdinalIgnoreCase))).ToArray()
    End Function

    ''' <summary>The words of a process's command line; none once it has ended.</summary>
    Private Shared Function CommandLine(ByVal id As Integer) As String()
        Try
            Return File.ReadAllText("/proc/" & id & "/cmdline").Split(ChrW(0))
        Catch ex As IOException
            Return New String() {}
        End Try
    End Function

    ''' <summary>Writes an error to the program log.</summary>
    Public Sub PubSubWriteLog(ByVal ex As Exception, ByVal message As String)
        Logger.Instance.WriteLine(LogLevel.Error, "{0} {1}", message, ex)
    End Sub
#End Region

#Region "Zip, CRC, XML, encryption"
    ''' <summary>Zips the files, or those a name's pattern (folder\BAK*) matches, (flat) into zipPath, with password when one is given; False on failure.</summary>
    Public Function FilePress(ByVal files As String(), ByVal zipPath As String, ByVal password As String) As Boolean
        Try
            Using zip As New ZipOutputStream(File.Create(zipPath))
                If Not String.IsNullOrEmpty(password) Then zip.Password = password
                For Each f As String In files.SelectMany(Function(s) Directory.GetFiles(Path.GetDirectoryName(s), Path.GetFileName(s)))
                    zip.PutNextEntry(New ZipEntry(Path.GetFileName(f)) With {.DateTime = File.GetLastWriteTime(f)})
                    Using input As FileStream = File.OpenRead(f)
                        input.CopyTo(zip)
                    End Using
                Next
            End Using
            Return True
        Catch ex As Exception
            PubSubWriteLog(ex, "FilePress " & zipPath)
            Return False
        End Try
    End Function

    ''' <summary>Tests the zip's CRCs; a broken zip is logged as an error of the job and gives False. A zip that is not there (the job made another or none) is not tested.</summary>
    Public Shared Function ChkCRCErr(ByVal zipPath As String, ByVal backupSaki As String, ByVal shoriKbn As String) As Boolean
        If Not File.Exists(zipPath) Then Return True
        Try
            Using zip As New ZipFile(zipPath)
                If zip.TestArchive(True) Then Return True
            End Using
        Catch ex As Exception
        End Try
        WriteBackupLogLastChk(backupSaki, "異常終了", Path.GetFileName(zipPath) & "のCRCチェックでエラーが発生しました。", "")
        Return False
    End Function

    ''' <summary>
    ''' Whether a backup in folder holds My Number data, as the backup recorded it ([NumberBasicInfo]
    ''' NumberUmu): whole database (method 0) in ePAPNMDatabase.ini of the My Number database zip, or
    ''' beside its unpacked .bak; per client in Number.ini of the client's BAKCMMNM_ zip ("*" any client).
    ''' </summary>
    Public Shared Function ChkZipInMyNumUmu(ByVal folder As String, ByVal backupSaki As Object, ByVal method As Object, ByVal komonsakiID As String) As Boolean
        If Not Directory.Exists(folder) Then Return False
        If CInt(method) = 0 Then Return NumberUmu(Path.Combine(folder, "ePAPNMDatabase.zip"), Path.Combine(folder, "ePAPNMDatabase.ini"), FileEncoder.DecodeString(RegUtil.GetSettingBytes("Password", "\DataBase\NMDB"), "YOUR_DECODE_KEY"))
        Return Directory.GetFiles(folder, "BAKCMMNM_" & komonsakiID & ".zip").Any(Function(z) NumberUmu(z, "Number.ini", ""))
    End Function

    ''' <summary>NumberUmu of the ini (iniPath's name) in the zip, or of iniPath where there is no zip.</summary>
    Private Shared Function NumberUmu(ByVal zipPath As String, ByVal iniPath As String, ByVal password As String) As Boolean
        Dim temp As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        If File.Exists(zipPath) Then
            Dim fz As New FastZip() With {.Password = password}
            fz.ExtractZip(zipPath, temp, "^" & Regex.Escape(Path.GetFileName(iniPath)) & "$")
            iniPath = Path.Combine(temp, Path.GetFileName(iniPath))
        End If
        Try
            Return IniFileUtil.GetIni("NumberBasicInfo", "NumberUmu", "False", iniPath) = "True"
        Finally
            If Directory.Exists(temp) Then Directory.Delete(temp, True)
        End Try
    End Function

    ''' <summary>The text of the first element of that name in an XML file ("" when there is none).</summary>
    Public Shared Function GetXMLValue(ByVal xmlPath As String, ByVal elementName As String) As String
        Dim element As XElement = XDocument.Load(xmlPath).Descendants(elementName).FirstOrDefault()
        Return If(element Is Nothing, "", element.Value)
    End Function

    ''' <summary>The login values handed to the custody tool (stand-in encoding: Base64 of UTF-8).</summary>
    Public Shared Function EncryptString(ByVal value As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(If(value, "")))
    End Function

    ''' <summary>Encrypts (encode True) or decrypts a file with AES under a key derived from the password.</summary>
    Public Sub EnDecode(ByVal inPath As String, ByVal outPath As String, ByVal key As String, ByVal encode As Boolean)
        Using derive As New Rfc2898DeriveBytes(If(key, ""), Encoding.ASCII.GetBytes("PAPBACK-ESY"), 1000)
            Using aes As Aes = Aes.Create()
                aes.Key = derive.GetBytes(32)
                aes.IV = derive.GetBytes(16)
                Using input As FileStream = File.OpenRead(inPath), output As FileStream = File.Create(outPath)
                    Dim transform As ICryptoTransform = If(encode, aes.CreateEncryptor(), aes.CreateDecryptor())
                    Using crypto As New CryptoStream(output, transform, CryptoStreamMode.Write)
                        input.CopyTo(crypto)
                    End Using
                End Using
            End Using
        End Using
    End Sub
#End Region

#Region "Progress dialog"
    Private m_Progress As Form

    ''' <summary>Shows a small window with the message while a job runs (closed by ClsoeProgressThread).</summary>
    Public Sub DialogThread(ByVal message As Object)
        ClsoeProgressThread()
        m_Progress = New Form With {.Text = "処理中", .FormBorderStyle = FormBorderStyle.FixedDialog, .ControlBox = False,
            .StartPosition = FormStartPosition.CenterScreen, .Size = New Size(360, 110), .ShowInTaskbar = False, .TopMost = True}
        m_Progress.Controls.Add(New Label With {.Text = NullReplace.NStr(message), .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        m_Progress.Show()
        m_Progress.Refresh()
    End Sub

    ''' <summary>Closes the window of DialogThread.</summary>
    Public Sub ClsoeProgressThread()
        If m_Progress Is Nothing Then Return
        m_Progress.Close()
        m_Progress.Dispose()
        m_Progress = Nothing
    End Sub
#End Region

End Class
