' Gathers the lookup data that the program-list selection screen reads: backup information rows,
' the data version, the system list and the system-control settings. Each method creates a new DAC
' and makes one pass-through call, with no connection, transaction or error handling of its own.
' Any exception from a DAC therefore reaches the caller. The methods share no state, so they can
' be called in any order.
Imports System.Data.SqlClient
Imports System

Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
''' <summary>
''' Contain business logic for [CmmProgramListSelect]
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmProgramListSelectLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' CmmBackupInfo(バックアップテーブル)から対象レコードを取得する
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト情報</param>
    ''' <returns>CmmBackupInfoData( DSが設定され、何らかの原因でデータが取得できなかった場合DS.CmmBackupInfoのレコードは0となる)</returns>
    ''' <remarks>CmmBackupInfoData</remarks>
    Public Function GetCmmBackupInfoLogic(ByVal UserContext As Framework.Data.UserContextData) As CmmBackupInfoData

        '　DACクラスの初期化
        Dim CmmBackupInfoDac As New CmmBackupInfoDac
        ' The DAC is given only the user context, and its CmmBackupInfoData is returned unchanged.
        Return CmmBackupInfoDac.GetCmmBackupInfo(UserContext)
    End Function
    ''' <summary>
    ''' 更新対象のデータバージョンを表すFwkVersionControlDataを返す
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト情報</param>
    ''' <returns>FwkVersionControlData</returns>
    ''' <remarks>FwkVersionControlData</remarks>
    Public Function SelectDataVersion(ByVal UserContext As Framework.Data.UserContextData) As FwkVersionControlData

        '　DACクラスの初期化
        Dim FwkVersionControlDac As New FwkVersionControlDac
        ' A new DAC instance is made on each call; none is kept in a field between calls.
        Return FwkVersionControlDac.SelectDataVersion(UserContext, 0)

    End Function
    ''' <summary>
    ''' FwkSystemControl(システムコントロールテーブル)から対象レコードを取得する
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト情報</param>
    ''' <returns>FwkSystemControlData( DSが設定され、何らかの原因でデータが取得できなかった場合DS.FwkSystemControlのレコードは0となる)</returns>
    ''' <remarks>FwkSystemControlData</remarks>
    Public Function SelectSystemList(ByVal UserContext As Framework.Data.UserContextData) As FwkSystemControlData

        '　DACクラスの初期化
        Dim FwkSystemControlDac As New FwkSystemControlDac
        ' The result from the DAC is returned without filtering or sorting.
        Return FwkSystemControlDac.SelectSystemList(UserContext, 0)

    End Function
    ''' <summary>
    ''' FwkSystemControl(システムコントロールテーブル)から即時自動更新情報を取得する
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト情報</param>
    ''' <returns>FwkSystemControlData</returns>
    ''' <remarks>システムコントロールテーブルからデータを検索し、システムコントロールデータを返す</remarks>
    Public Function GetSystemControl(ByVal UserContext As Framework.Data.UserContextData) As FwkSystemControlData

        'DACクラスの初期化
        Dim fwkSystemControlDac As New FwkSystemControlDac
        ' This reaches the same DAC type as SelectSystemList but through a different DAC method.
        ' It passes two Nothing arguments before the trailing 0.
        Return fwkSystemControlDac.GetSystemControl(UserContext, Nothing, Nothing, 0)

    End Function

End Class
