' Holds the data passed between the year-update wizard screen and the individual update screens: a
' KomonsakiSelectData array, a KomonsakiGroupData array, a business category string, and a
' ShoriKbnCollection array. Each property stores and returns the reference it was given, so arrays
' are shared with callers rather than copied. The Description and Category attributes feed the
' designer's property grid.
Imports System.ComponentModel

''' <summary>
''' TransferShijiDataHolder
''' 処理年度更新ウィザード画面、処理年度更新（各画面）間のデータの受渡が可能です。
''' </summary>
Public Class TransferShijiDataHolder
    Inherits Framework.UI.DataHolder


#Region " 汎用的データプロパティー "
    '■処理年度更新ウィザード画面専用プロパティー
    Private m_KomonsakiList() As Framework.Data.KomonsakiSelectData
    ''' <summary>
    ''' DefaultValue only informs the designer and does not initialize anything. The field starts as
    ''' Nothing.
    ''' </summary>
    <Description("処理年度更新ウィザード画面データを取得 または設定します。"), _
    Category("Jalnorex"), _
    DefaultValue("")> _
    Public Property KomonsakiList() As Framework.Data.KomonsakiSelectData()
        Get
            Return m_KomonsakiList
        End Get
        Set(ByVal value As Framework.Data.KomonsakiSelectData())
            m_KomonsakiList = value
        End Set
    End Property

    '■処理年度更新各画面専用プロパティー
    Private m_GroupList() As Common.Data.KomonsakiGroupData
    ''' <summary>
    ''' Hidden from the designer's property grid, unlike the other three properties.
    ''' </summary>
    <Browsable(False)> _
    Public Property GroupList() As Common.Data.KomonsakiGroupData()
        Get
            Return m_GroupList
        End Get
        Set(ByVal value As Common.Data.KomonsakiGroupData())
            m_GroupList = value
        End Set
    End Property


    ' BusinessKbnを「KbnShojunenkshShoriKbn」ビジネス区分を取得 または設定します。()
    Private m_BusinessKbn As String
    <Description("ビジネス区分を取得 または設定します。"), _
     Category("Jalnorex"), _
    DefaultValue("")> _
    Public Property BusinessKbn() As String
        Get
            ' Returns Nothing until set, even though the designer default is an empty string.
            Return m_BusinessKbn
        End Get
        Set(ByVal value As String)
            m_BusinessKbn = value
        End Set
    End Property

    '■処理年度更新ウィザード画面専用プロパティー
    Private m_ShoriKbnCollectionList() As Framework.Data.ShoriKbnCollection

    <Description("処理年度更新ウィザード画面の処理区分一覧データを取得 または設定します。"), _
    Category("Jalnorex"), _
    DefaultValue("")> _
    Public Property ShoriKbnCollectionList() As Framework.Data.ShoriKbnCollection()
        Get
            Return m_ShoriKbnCollectionList
        End Get
        Set(ByVal value As Framework.Data.ShoriKbnCollection())
            m_ShoriKbnCollectionList = value
        End Set
    End Property


#End Region

End Class
