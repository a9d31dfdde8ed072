Imports System.IO

Namespace UI

    ''' <summary>
    ''' The per-user settings of this machine, kept as "name=value" lines in a file under
    ''' %APPDATA%\JalnorexSoftware\ePAP (one file per settings class).
    ''' </summary>
    Public MustInherit Class SettingFile

        ''' <summary>
        ''' Only the file's name; the folder is fixed by FilePath.
        ''' </summary>
        Private ReadOnly m_FileName As String
        ''' <summary>
        ''' Case-insensitive, so a key written as "alwaysreplaceform" in the file still matches;
        ''' when a key appears twice, the later line wins.
        ''' </summary>
        Private ReadOnly m_Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' The file is read once, at construction; later edits to the file are not seen by this
        ''' instance. A missing file leaves every value at its default.
        ''' </summary>
        Protected Sub New(ByVal fileName As String)
            m_FileName = fileName
            If File.Exists(FilePath) Then
                For Each line As String In File.ReadAllLines(FilePath)
                    Dim i As Integer = line.IndexOf("="c)
                    ' Splits at the first '=', so values may contain '=': "A=1=2" gives key "A"
                    ' and value "1=2". Lines with no '=' or starting with '=' are skipped.
                    If i > 0 Then m_Values(line.Substring(0, i)) = line.Substring(i + 1)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Rebuilt on each use from the user's roaming application data folder, e.g.
        ''' …\JalnorexSoftware\ePAP\LocalSettings.txt.
        ''' </summary>
        Private ReadOnly Property FilePath As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalnorexSoftware", "ePAP", m_FileName)
            End Get
        End Property

        ''' <summary>
        ''' Returns the raw string; each property converts it and supplies its own default.
        ''' </summary>
        Protected Function GetValue(ByVal name As String, ByVal defaultValue As String) As String
            Dim value As String = Nothing
            If m_Values.TryGetValue(name, value) Then Return value
            Return defaultValue
        End Function

        Protected Sub SetValue(ByVal name As String, ByVal value As Object)
            ' Changes only the in-memory copy until Save; a Boolean is stored as "True" or
            ' "False", which CBool reads back.
            m_Values(name) = Convert.ToString(value)
        End Sub

        Protected Sub RemoveValues(ByVal prefix As String)
            ' ToList takes a snapshot of the matching keys first, because removing entries while
            ' enumerating Keys would throw; the prefix match ignores case.
            For Each key As String In m_Values.Keys.Where(Function(k) k.StartsWith(prefix, StringComparison.OrdinalIgnoreCase)).ToList()
                m_Values.Remove(key)
            Next
        End Sub

        ''' <summary>Writes the settings to the file.</summary>
        Public Sub Save()
            ' Creates the folder on first save; doing so when it already exists does nothing.
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
            ' Rewrites the whole file from memory, so keys dropped by RemoveValues disappear from
            ' it, and values the user never changed are written back unchanged.
            File.WriteAllLines(FilePath, m_Values.Select(Function(p) p.Key & "=" & p.Value).ToArray())
        End Sub

    End Class

    ''' <summary>How screens open and what the program remembers of them on this machine.</summary>
    Public Class LocalSettings
        Inherits SettingFile

        Private Shared s_Instance As LocalSettings

        Public Shared ReadOnly Property Instance As LocalSettings
            Get
                ' Created and loaded on first access, then shared by the whole process, so a value
                ' set by one caller is seen by every other.
                If s_Instance Is Nothing Then s_Instance = New LocalSettings()
                Return s_Instance
            End Get
        End Property

        ''' <summary>
        ''' Private, so Instance is the only way in.
        ''' </summary>
        Private Sub New()
            MyBase.New("LocalSettings.txt")
        End Sub

        ''' <summary>True: a screen opened from a menu takes the menu's place (the menu hides until it closes).</summary>
        Public Property AlwaysReplaceForm As Boolean
            Get
                Return CBool(GetValue("AlwaysReplaceForm", "False"))
            End Get
            Set(ByVal value As Boolean)
                SetValue("AlwaysReplaceForm", value)
            End Set
        End Property

        ''' <summary>True: screens open at the size they had when last closed.</summary>
        Public Property SetLastFormSize As Boolean
            Get
                Return CBool(GetValue("SetLastFormSize", "False"))
            End Get
            Set(ByVal value As Boolean)
                SetValue("SetLastFormSize", value)
            End Set
        End Property

        ''' <summary>True: the side menu was open when the program last ended (and on a first start).</summary>
        Public Property IsOpenSideMenu As Boolean
            Get
                ' Defaults to "True", so the side menu is open on a first start.
                Return CBool(GetValue("IsOpenSideMenu", "True"))
            End Get
            Set(ByVal value As Boolean)
                SetValue("IsOpenSideMenu", value)
            End Set
        End Property

        ''' <summary>Forgets the remembered sizes and positions of the screens.</summary>
        Public Sub DefaultFormPosition()
            ' Drops every key starting with "Form." in any case; the file keeps them until Save is
            ' called.
            RemoveValues("Form.")
        End Sub

    End Class

    ''' <summary>Input settings of the finance screens for this Windows user.</summary>
    Public Class FwkInputSetting
        Inherits SettingFile

        Private Shared s_Instance As FwkInputSetting

        Public Shared ReadOnly Property Instance As FwkInputSetting
            Get
                ' Same lazily created, process-wide single instance as LocalSettings.
                If s_Instance Is Nothing Then s_Instance = New FwkInputSetting()
                Return s_Instance
            End Get
        End Property

        Private Sub New()
            MyBase.New("FwkInputSetting.txt")
        End Sub

        ''' <summary>True: the account code field starts in half-width katakana.</summary>
        Public Property KamokuInitIMEMode As Boolean
            Get
                Return CBool(GetValue("KamokuInitIMEMode", "False"))
            End Get
            Set(ByVal value As Boolean)
                SetValue("KamokuInitIMEMode", value)
            End Set
        End Property

        ''' <summary>Colour scheme of the journal entry screen: "0" standard, "1" black and white, "2" green.</summary>
        Public Property ShiwakeColor As String
            Get
                ' Kept as text with no range check.
                Return GetValue("ShiwakeColor", "0")
            End Get
            Set(ByVal value As String)
                SetValue("ShiwakeColor", value)
            End Set
        End Property

    End Class

    ''' <summary>Font size (magnification) of the screens on this machine.</summary>
    Public NotInheritable Class SizeChangeController

        ''' <summary>
        ''' Stored in the file as the number, so these values must not be renumbered.
        ''' </summary>
        Public Enum ExpansionType
            Standard = 0
            Middle = 1
            Max = 2
        End Enum

        ''' <summary>
        ''' Static members only; no instance is created.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Not a singleton: each use rereads SizeChange.txt, so a value saved by SaveFontSize is
        ''' seen by the next LoadFontSize.
        ''' </summary>
        Private Class Store
            Inherits SettingFile
            Public Sub New()
                MyBase.New("SizeChange.txt")
            End Sub
            Public Property FontSize As ExpansionType
                Get
                    ' Reads the integer text and casts it, e.g. "2" → Max; with no file the result
                    ' is Standard.
                    Return CType(CInt(GetValue("FontSize", "0")), ExpansionType)
                End Get
                Set(ByVal value As ExpansionType)
                    SetValue("FontSize", CInt(value))
                End Set
            End Property
        End Class

        ''' <summary>The magnification saved for this machine.</summary>
        Public Shared ReadOnly Property LoadFontSize As ExpansionType
            Get
                Return New Store().FontSize
            End Get
        End Property

        Public Shared Sub SaveFontSize(ByVal value As ExpansionType)
            ' Loading before saving keeps any other keys in the file.
            Dim s As New Store()
            s.FontSize = value
            s.Save()
        End Sub

        ''' <summary>The largest magnification at which a screen of the design size fits the primary screen.</summary>
        Public Shared Function GetExpansionLimits(ByVal width As Integer, ByVal height As Integer) As ExpansionType
            ' WorkingArea excludes the taskbar. Example: a 1024×768 design at 1.25 needs 1280×960;
            ' a 1280×984 area fits, so the result is Max. The 1.125 step needs 1152×864.
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            If width * 1.25 <= area.Width AndAlso height * 1.25 <= area.Height Then Return ExpansionType.Max
            If width * 1.125 <= area.Width AndAlso height * 1.125 <= area.Height Then Return ExpansionType.Middle
            Return ExpansionType.Standard
        End Function

    End Class

    ''' <summary>Keyboard settings of the entry screens (NumLock handling, ten-key period) for this user.</summary>
    Public Class FwkEPapInputControlData
        Inherits SettingFile
        Implements IDisposable

        ''' <summary>
        ''' These enums are persisted as integers, so changing their numbers changes the meaning of
        ''' existing files.
        ''' </summary>
        Public Enum NumLockSettingStates
            WindowsDefault = 0
            DisableOnOffChange = 1
            OnOffChangeNotice = 2
        End Enum

        Public Enum NumLockFixTypes
            AlwaysON = 0
            AlwaysOFF = 1
        End Enum

        Public Enum NumLockNoticeEventTypes
            [ON] = 0
            OFF = 1
            ONandOFF = 2
        End Enum

        Public Enum TenKeyPadPeriodKeyReplaceTypes
            None = 0
            Double0 = 1
            Triple0 = 2
        End Enum

        Private Shared s_Instance As FwkEPapInputControlData

        Public Shared ReadOnly Property Instance As FwkEPapInputControlData
            Get
                If s_Instance Is Nothing Then s_Instance = New FwkEPapInputControlData()
                Return s_Instance
            End Get
        End Property

        ''' <summary>True when the remote drive settings can be made (a remote desktop session).</summary>
        Public Shared ReadOnly Property IsReadyConfigRemoteDrive As Boolean
            Get
                ' Read live from Windows each time and never stored in the file.
                Return SystemInformation.TerminalServerSession
            End Get
        End Property

        Private Sub New()
            MyBase.New("FwkEPapInputControl.txt")
        End Sub

        Public Property NumLockSettingState As NumLockSettingStates
            Get
                Return CType(CInt(GetValue("NumLockSettingState", "0")), NumLockSettingStates)
            End Get
            Set(ByVal value As NumLockSettingStates)
                SetValue("NumLockSettingState", CInt(value))
            End Set
        End Property

        Public Property NumLockFixType As NumLockFixTypes
            Get
                Return CType(CInt(GetValue("NumLockFixType", "0")), NumLockFixTypes)
            End Get
            Set(ByVal value As NumLockFixTypes)
                SetValue("NumLockFixType", CInt(value))
            End Set
        End Property

        Public Property NumLockNoticeEventType As NumLockNoticeEventTypes
            Get
                Return CType(CInt(GetValue("NumLockNoticeEventType", "0")), NumLockNoticeEventTypes)
            End Get
            Set(ByVal value As NumLockNoticeEventTypes)
                SetValue("NumLockNoticeEventType", CInt(value))
            End Set
        End Property

        Public Property TenKeyPadPeriodKeyReplaceType As TenKeyPadPeriodKeyReplaceTypes
            Get
                Return CType(CInt(GetValue("TenKeyPadPeriodKeyReplaceType", "0")), TenKeyPadPeriodKeyReplaceTypes)
            End Get
            Set(ByVal value As TenKeyPadPeriodKeyReplaceTypes)
                SetValue("TenKeyPadPeriodKeyReplaceType", CInt(value))
            End Set
        End Property

        Public Property IsUseNumLockReplace As Boolean
            Get
                Return CBool(GetValue("IsUseNumLockReplace", "False"))
            End Get
            Set(ByVal value As Boolean)
                SetValue("IsUseNumLockReplace", value)
            End Set
        End Property

        Public Property IsUseRightControlKeyReplace As Boolean
            Get
                Return CBool(GetValue("IsUseRightControlKeyReplace", "False"))
            End Get
            Set(ByVal value As Boolean)
                SetValue("IsUseRightControlKeyReplace", value)
            End Set
        End Property

        ''' <summary>End of the option licence the key replacement belongs to.</summary>
        Public Property LicenceExpirationDate As Date
            Get
                ' Stored as ticks; when unset, "0" gives Date.MinValue.
                Return New Date(CLng(GetValue("LicenceExpirationDate", "0")))
            End Get
            Set(ByVal value As Date)
                SetValue("LicenceExpirationDate", value.Ticks)
            End Set
        End Property

        ''' <summary>
        ''' Does nothing; the shared instance stays usable after Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
