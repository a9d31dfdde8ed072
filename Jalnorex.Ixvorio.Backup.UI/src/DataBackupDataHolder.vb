' Holds the state one data backup or import run needs through the DataHolder base class. This
' includes the processing and method kinds, the chosen folder path, year and client ID arrays,
' internal IDs, a backup info object, an error DataSet, and My Number include/exclude flags. Every
' property is a plain get/set over its own field with no checks. ExecKbn keeps an integer kind,
' and ExecKbn2 gives the same kind of choice as a typed enum value. Nothing here checks that the
' two agree, so callers must set them consistently.
Option Strict Off
Option Explicit On


Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.Data

<ClassVersionAttribute("11.1.1")> _
  Public Class DataBackupDataHolder
    Inherits DataHolder


    Private m_ShoriKbn As String
    Private m_HojinKojinKbn As Integer
    ''' <summary>
    ''' CmmBackupInfoData comes from the imported Backup.Data namespace; the holder keeps the
    ''' caller's reference, not a copy.
    ''' </summary>
    Private m_BackupInfoData As CmmBackupInfoData
    ''' <summary>
    ''' The array properties return and store the same array object, so changes through any
    ''' reference are shared.
    ''' </summary>
    Private m_Naibuid() As String
    Private m_Status As Integer

    Private PrvStrNendo() As String            '2017/02/08 1社バックアップ機能対応 add
    Private PrvStrKomonsakiID() As String      '2017/02/08 1社バックアップ機能対応 add

    ' 2013/01/15 DMS№916 追加依頼No.1081 顧問先のバックアップ機能について(汎用) add Start
    ''' <summary>保存フォルダのパス</summary>
    Private PrvStrFolderPath As String
    ' 2013/01/15 DMS№916 追加依頼No.1081 顧問先のバックアップ機能について(汎用) add End

    Private m_MethodKbn As String

    ' 2013/01/18 DMS№1026 バックアップデータが解凍されない不具合対応 add Start
    Private m_ZaiErrDS As DataSet               ' データセット
    ' 2013/01/18 DMS№1026 バックアップデータが解凍されない不具合対応 add End

    Private m_BackUpObject As Object

    Private m_ExecKbn As Integer

    ' 2017/02/12 バックアップ機能 2017年3月対応「N2017030803」
    Private m_ExecKbn2 As ExecKbn2Value

    ''' <summary>
    ''' Starts False; the other four flags below also start False by default.
    ''' </summary>
    Private m_WithoutMyNumberDB As Boolean = False
    Private m_ImportMyNumberChk As Boolean
    Private m_ExportKomonsakiMNChk As Boolean
    Private m_ExportJyugyoinMNChk As Boolean
    Private m_ExportTorihikisakiMNChk As Boolean
    Public Property ShoriKbn() As String
        Get
            Return m_ShoriKbn
        End Get
        Set(ByVal value As String)
            m_ShoriKbn = value
        End Set
    End Property

    Public Property BackupInfoData() As CmmBackupInfoData
        Get
            Return m_BackupInfoData
        End Get
        Set(ByVal value As CmmBackupInfoData)
            m_BackupInfoData = value
        End Set
    End Property

    Public Property NaibuId() As String()
        Get
            Return m_Naibuid
        End Get
        Set(ByVal value As String())
            m_Naibuid = value
        End Set
    End Property


    Public Property HojinKojinKbn() As Integer
        Get
            Return m_HojinKojinKbn
        End Get
        Set(ByVal value As Integer)
            m_HojinKojinKbn = value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return m_Status
        End Get
        Set(ByVal value As Integer)
            m_Status = value
        End Set
    End Property

    Public Property PrtStrNendo() As String()
        Get
            Return PrvStrNendo
        End Get

        Set(ByVal Value As String())
            PrvStrNendo = Value
        End Set
    End Property
    Public Property PrtStrKomonsakiId() As String()
        Get
            Return PrvStrKomonsakiID
        End Get

        Set(ByVal Value As String())
            PrvStrKomonsakiID = Value
        End Set
    End Property
    ''' <summary>選択された保存フォルダのパス</summary>
    ''' <value>保存フォルダのパス</value>
    ''' <returns>選択された保存フォルダのパス</returns>
    ''' <remarks>
    ''' <para>作成情報：2012/12/19</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Public Property PrtStrFolderPath() As String
        Get
            Return PrvStrFolderPath
        End Get

        Set(ByVal Value As String)
            PrvStrFolderPath = Value
        End Set
    End Property
    Public Property MethodKbn As String
        Get
            Return m_MethodKbn
        End Get
        Set(value As String)
            m_MethodKbn = value
        End Set
    End Property
    ' 2013/01/18 DMS№1026 バックアップデータが解凍されない不具合対応 add Start
    Public Property ZaiErrDS() As DataSet
        Get
            Return m_ZaiErrDS
        End Get
        Set(ByVal value As DataSet)
            m_ZaiErrDS = value
        End Set
    End Property
    ' 2013/01/18 DMS№1026 バックアップデータが解凍されない不具合対応 add End

    Public Property BackUpObject As Object
        Get
            Return m_BackUpObject
        End Get
        Set(value As Object)
            m_BackUpObject = value
        End Set
    End Property

    Public Property ExecKbn As Integer
        Get
            Return m_ExecKbn
        End Get
        Set(value As Integer)
            m_ExecKbn = value
        End Set
    End Property

    ' 2017/02/12 バックアップ機能 2017年3月対応「N2017030803」
    Public Property ExecKbn2 As ExecKbn2Value
        Get
            Return m_ExecKbn2
        End Get
        Set(ByVal value As ExecKbn2Value)
            m_ExecKbn2 = value
        End Set
    End Property

    Public Property WithoutMyNumberDB() As Boolean
        Get
            Return m_WithoutMyNumberDB
        End Get
        Set(ByVal value As Boolean)
            m_WithoutMyNumberDB = value
        End Set
    End Property

    Public Property ImportMyNumberChk() As Boolean
        Get
            Return m_ImportMyNumberChk
        End Get
        Set(ByVal value As Boolean)
            m_ImportMyNumberChk = value
        End Set
    End Property

    Public Property ExportKomonsakiMNChk As Boolean
        Get
            Return m_ExportKomonsakiMNChk
        End Get
        Set(value As Boolean)
            m_ExportKomonsakiMNChk = value
        End Set
    End Property

    Public Property ExportJyugyoinMNChk As Boolean
        Get
            Return m_ExportJyugyoinMNChk
        End Get
        Set(value As Boolean)
            m_ExportJyugyoinMNChk = value
        End Set
    End Property

    Public Property ExportTorihikisakiMNChk As Boolean
        Get
            Return m_ExportTorihikisakiMNChk
        End Get
        Set(value As Boolean)
            m_ExportTorihikisakiMNChk = value
        End Set
    End Property

    ' 2018/12/14　M-BAK-003-014：バックアップ機能のコントロールの整備（共通）
    Public Enum ExecKbn2Value
        KomonsakiDataExport = 11
        KomonsakiDataImport = 12
        KomonsakiBasicAndDataExport = 21
        KomonsakiBasicAndDataImport = 22
        DataTsushinExport = 31
        DataTsushinImport = 32
    End Enum
End Class
