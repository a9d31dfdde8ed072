' Passes menu-related values between forms through the DataHolder base: a menu key string, a
' display name, an integer id and a DataTable of selection data. The properties store whatever
' they are given, including Nothing, without any checks.
Option Explicit On 
Option Strict On

Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports System.ComponentModel

Public Class MenuDataHolder
    Inherits DataHolder

#Region "コンストラクタ"

    ''' <summary>
    ''' デフォルトコンストラクタ
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region "プロパティ"

    Private m_MenuKbn As String
    ''' <summary>
    ''' DefaultValue("") only informs the designer; the field has no initializer, so it starts as
    ''' Nothing, not an empty string.
    ''' </summary>
    <Category("Jalnorex"), Description("各メニューのFormID"), DefaultValue("")> _
    Public Property MenuKbn() As String
        Get
            Return m_MenuKbn
        End Get
        Set(ByVal value As String)
            m_MenuKbn = value
        End Set
    End Property
    ''' <summary>所属未僧帳票種別</summary>
    Private _SzkZoyoHyojiName As String
    Public Property SzkZoyoHyojiName() As String
        Get
            Return _SzkZoyoHyojiName
        End Get
        Set(ByVal value As String)
            _SzkZoyoHyojiName = value
        End Set
    End Property

    ''' <summary>所属寺院僧侶Id</summary>
    Private _SzkSozokuNinJuzoshaID As Integer
    Public Property SzkSozokuNinJuzoshaID() As Integer
        Get
            Return _SzkSozokuNinJuzoshaID
        End Get
        Set(ByVal value As Integer)
            _SzkSozokuNinJuzoshaID = value
        End Set
    End Property

    ''' <summary>所属寺院所属選択データが返ります</summary>
    Private _SzkData As System.Data.DataTable
    ''' <summary>
    ''' The getter hands back the assigned DataTable reference itself, so edits to it are seen by
    ''' every holder of that table.
    ''' </summary>
    Public Property SzkData() As System.Data.DataTable
        Get
            Return _SzkData
        End Get
        Set(ByVal value As System.Data.DataTable)
            _SzkData = value
        End Set
    End Property

#End Region

End Class
