' Defines two data holders, both derived from DataHolder, that carry backup state between this UI
' layer and the web layer. DorveraBackupDataHolder holds a command string, a shared
' CmmBackupInfoData, three return strings and a status code. ProgramBackupDataHolder holds an
' array of subsystem ID/version pairs, a destination, a folder name and a password. Every property
' is a plain field-backed get/set with no validation or defaults, so each value stays Nothing (or
' 0 for Status) until a caller sets it. No call order is enforced: callers fill a holder, pass it
' across, and read back what the other side wrote.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.Data

#Region "DataHolder"
#Region "Dorvera"
''' <summary>
''' ゆりかご系ロジック転送用データホルダークラス
''' </summary>
''' <remarks></remarks>
<ClassVersion("1.5.1")> _
Public Class DorveraBackupDataHolder
    Inherits DataHolder

#Region "variablef"
    ''' <summary>処理区分(継続した処理)</summary>
    Private m_ShoriKbn As String
    ''' <summary>Web層とのコマンド文字列の送受信用文字列</summary>
    Private m_Commtxt As String
    ''' <summary>共通バックアップ情報DTO</summary>
    Private m_BackupInfoData As CmmBackupInfoData
    ''' <summary>web層からの戻り値1</summary>
    Private m_RetData1 As String
    ''' <summary>web層からの戻り値2</summary>
    Private m_RetData2 As String
    ''' <summary>web層からの戻り値3</summary>
    Private m_RetData3 As String
    ''' <summary>処理状態</summary>
    Private m_Status As Integer
#End Region

#Region "Properties"
    ''' <summary>
    ''' 処理区分プロパティ
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks>処理区分の設定、取得を行います</remarks>
    Public Property ShoriKbn() As String
        Get
            ' Assigning to the property name inside Get sets the value the getter returns, the
            ' same as Return m_ShoriKbn; the other getters in this class use the same pattern.
            ShoriKbn = m_ShoriKbn
        End Get
        Set(ByVal Value As String)
            m_ShoriKbn = Value
        End Set
    End Property

    ''' <summary>
    ''' Web層とのコマンド送受信用文字列プロパティ
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks>Web層とのコマンド(json形式)の設定、取得を行います</remarks>
    Public Property CommTxt() As String
        Get
            ' The text is returned exactly as stored; nothing here builds or parses the JSON the
            ' remarks mention, so whoever sets it decides its format.
            CommTxt = m_Commtxt
        End Get
        Set(ByVal Value As String)
            m_Commtxt = Value
        End Set
    End Property


    ''' <summary>
    ''' 処理状態プロパティ
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks>web層で処理が行われた後段階の状態を設定,取得する</remarks>
    Public Property Status() As Integer
        Get
            ' An Integer field defaults to 0, so a holder whose status was never set reads back 0;
            ' the meaning of each code is decided by the code that sets it.
            Status = m_Status
        End Get
        Set(ByVal Value As Integer)
            m_Status = Value
        End Set
    End Property

    ''' <summary>
    ''' web層からの戻り値プロパティ
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks>web層からの戻り値設定する。</remarks>
    Public Property RetData1() As String
        Get
            ' RetData1 to RetData3 are independent slots with no defaults, so any slot the web
            ' layer does not fill stays Nothing.
            RetData1 = m_RetData1
        End Get
        Set(ByVal Value As String)
            m_RetData1 = Value
        End Set
    End Property
    ''' <summary>
    ''' web層からの戻り値プロパティ
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks>web層からの戻り値設定する。</remarks>
    Public Property RetData2() As String
        Get
            RetData2 = m_RetData2
        End Get
        Set(ByVal Value As String)
            m_RetData2 = Value
        End Set
    End Property
    ''' <summary>
    ''' web層からの戻り値プロパティ
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks>web層からの戻り値設定する。</remarks>
    Public Property RetData3() As String
        Get
            RetData3 = m_RetData3
        End Get
        Set(ByVal Value As String)
            m_RetData3 = Value
        End Set
    End Property
    ''' <summary>
    ''' 共通バックアップ情報プロパティ
    ''' </summary>
    ''' <value>CmmBackupInfoData</value>
    ''' <returns>CmmBackupInfoData</returns>
    ''' <remarks>共通バックアップ情報の設定、取得を行います</remarks>
    Public Property BackupInfoData() As CmmBackupInfoData
        Get
            BackupInfoData = m_BackupInfoData
        End Get
        Set(ByVal Value As CmmBackupInfoData)
            ' Only the reference is stored, so later changes a caller makes to the same
            ' CmmBackupInfoData object are visible through this property.
            m_BackupInfoData = Value
        End Set
    End Property
#End Region

End Class
#End Region

#Region "プログラムバックアップ"
''' <summary>
''' プログラムバックアップ用データホルダクラス
''' </summary>
''' <remarks></remarks>
<ClassVersion("1.0.0")> _
Public Class ProgramBackupDataHolder
    Inherits DataHolder

#Region "定数 & 変数宣言"

    ''' <summary>処理区分(継続した処理)</summary>
    Private m_shorikbn As String
    ''' <summary>サブシステムＩＤ情報格納用配列</summary>
    Private m_subsystem() As ProgramBackupDataHolderStruct
    ''' <summary>処理状態格納変数</summary>
    Private m_status As Integer
    ''' <summary>バックアップ先格納変数</summary>
    Private m_backupdrive As String
    ''' <summary>フォルダ名格納変数</summary>
    Private m_folderid As String
    ''' <summary>パスワード格納変数</summary>
    Private m_password As String

    ''' <summary>
    ''' サブシステム情報用構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure ProgramBackupDataHolderStruct
        ''' <summary>サブシステムＩＤ格納変数</summary>
        Public SubSystemID As String
        ''' <summary>バージョン格納変数</summary>
        Public DataVersion As String
    End Structure

#End Region

#Region " Properties "

    ''' <summary>
    ''' 処理区分のプロパティです
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property ShoriKbn() As String
        Get
            Return Me.m_shorikbn
        End Get
        Set(ByVal Value As String)
            ' Kept in this class's own field; the two holder classes share no state, even for
            ' same-named properties.
            Me.m_shorikbn = Value
        End Set
    End Property

    ''' <summary>
    ''' サブシステムＩＤのプロパティです
    ''' </summary>
    ''' <value>ProgramBackupDataHolderStruct()</value>
    ''' <returns>ProgramBackupDataHolderStruct()</returns>
    ''' <remarks></remarks>
    Public Property SubSystem() As ProgramBackupDataHolderStruct()
        Get
            Return Me.m_subsystem
        End Get
        Set(ByVal Value As ProgramBackupDataHolderStruct())
            ' Arrays are reference types, so the holder keeps the caller's array itself and
            ' element edits through either reference show in both. Until set, the property is
            ' Nothing, not an empty array.
            Me.m_subsystem = Value
        End Set
    End Property

    ''' <summary>
    ''' 処理状態プロパティです
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks>web層で処理が行われた後の段階に設定するプロパティ</remarks>
    Public Property Status() As Integer
        Get
            Return Me.m_status
        End Get
        Set(ByVal Value As Integer)
            Me.m_status = Value
        End Set
    End Property

    ''' <summary>
    ''' フォルダ名のプロパティです
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property FolderID() As String
        Get
            Return Me.m_folderid
        End Get
        Set(ByVal Value As String)
            Me.m_folderid = Value
        End Set
    End Property

    ''' <summary>
    ''' パスワードのプロパティです
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property Password() As String
        Get
            Return Me.m_password
        End Get

        Set(ByVal Value As String)
            ' The password is kept and returned unchanged; the holder applies no encoding of its
            ' own.
            Me.m_password = Value
        End Set
    End Property

    ''' <summary>
    ''' バックアップ先のプロパティです
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property BackupDrive() As String
        Get
            Return Me.m_backupdrive
        End Get
        Set(ByVal Value As String)
            ' Stored as given; no check is made that the string names an existing drive or folder.
            Me.m_backupdrive = Value
        End Set
    End Property
#End Region

End Class
#End Region
#End Region
