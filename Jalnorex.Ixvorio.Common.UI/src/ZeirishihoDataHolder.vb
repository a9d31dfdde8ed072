' Holds one string value for the designer, exposed through the Zeirishiho property, alongside ID
' string constants; each Old constant equals the matching ID constant, and each New constant is
' the same text with New appended.
Imports System.ComponentModel

''' <summary>
''' 税理士データホルダークラス
''' </summary>
Public Class ZeirishihoDataHolder
    Inherits Jalnorex.Ixvorio.Framework.UI.DataHolder

    ''' <summary>
    ''' Not initialised, so it reads Nothing until set, whereas the property's DefaultValue
    ''' attribute declares an empty string.
    ''' </summary>
    Private m_Zeirishiho As String

    ' 税理士法3条1項1号の租税の計算のID定義
    Public Const Zeirishiho3321ID As String = "Zrh3321"
    ' 税理士法第3条第1項第2号の税務書類の作成及び租税に関する相談のID定義
    Public Const Zeirishiho3322ID As String = "Zrh3322"
    ' 税理士法第3条第1項第3号のID定義
    Public Const Zeirishiho332AddID As String = "New"

    ' 税理士法3条1項1号の租税の計算のIDの文字列
    Public Const Zeishishiho3321OldID As String = "Zrh3321"
    ' 税理士法3条1項1号の租税の計算のIDの文字列
    Public Const Zeishishiho3321NewID As String = "Zrh3321New"
    ' 税理士法第3条第1項第2号の税務書類の作成及び租税に関する相談のID定義
    Public Const Zeishishiho3322OldID As String = "Zrh3322"
    ' 税理士法第3条第1項第2号の税務書類の作成及び租税に関する相談のID定義
    Public Const Zeishishiho3322NewID As String = "Zrh3322New"

    ''' <summary>
    ''' 税理士法パスを取得 または設定します。
    ''' </summary>
    <Category("Jalnorex")> _
    <Description("税理士法のパスを取得 または設定します。")> _
    <DefaultValue("")> _
    Public Property Zeirishiho() As String
        Get
            Return m_Zeirishiho
        End Get
        Set(ByVal value As String)
            ' Stored as given; Nothing and empty strings are accepted without checks.
            m_Zeirishiho = value
        End Set
    End Property
End Class
