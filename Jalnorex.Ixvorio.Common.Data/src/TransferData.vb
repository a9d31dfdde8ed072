' Bundles the inputs for a processing-year update: the selected client, a subsystem selection
' string, the target year, the client's processing-category list and a DataSet of year tables.
' Each member is a plain field behind a property with no checks, so callers must fill the parts
' they rely on before passing the object on. The object-typed members start as Nothing.
Imports Jalnorex.Ixvorio.Framework.Data
Public Class TransferData

    ''' <summary>
    ''' 処理年度更新選択顧問先情報
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TransferKomonsaki As KomonsakiSelectData

    ''' <summary>
    ''' 処理年度更新選択顧問先情報を取得または設定します。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Category("Jalnorex"), _
    System.ComponentModel.Description("処理年度更新選択顧問先情報を取得または設定します。")> _
    Public Property TransferKomonsaki() As KomonsakiSelectData
        Get
            ' The DefaultValue, Category and Description attributes above are designer metadata
            ' only; they do not set m_TransferKomonsaki, which stays Nothing until assigned.
            Return m_TransferKomonsaki
        End Get
        Set(ByVal value As KomonsakiSelectData)
            m_TransferKomonsaki = value
        End Set
    End Property

    ''' <summary>
    ''' 処理年度更新選択サブシステム
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TransferSubSystem As String = "000000000000000"

    ''' <summary>
    ''' 処理年度更新選択サブシステム情報を取得または設定します。
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Category("Jalnorex"), _
    System.ComponentModel.Description("処理年度更新選択サブシステム情報を取得または設定します。")> _
    Public Property TransferSubSystem() As String
        Get
            ' Returns the fifteen-character string from the field initializer until set. The
            ' DefaultValue("") attribute does not change that starting value, and the setter keeps
            ' a string of any length.
            Return m_TransferSubSystem
        End Get
        Set(ByVal value As String)
            m_TransferSubSystem = value
        End Set
    End Property

    ''' <summary>
    ''' 処理年度
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Nendo As Int32 = 0

    ''' <summary>
    ''' 処理年度情報を取得または設定します。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Category("Jalnorex"), _
    System.ComponentModel.Description("処理年度情報を取得または設定します。")> _
    Public Property Nendo() As Int32
        Get
            ' Starts at 0 from the field initializer, so 0 means no year has been set; any Int32
            ' is accepted.
            Return m_Nendo
        End Get
        Set(ByVal value As Int32)
            m_Nendo = value
        End Set
    End Property

    ''' <summary>
    ''' 処理年度更新選択顧問先処理区分一覧
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TransferKomonsakiShoriKbnList As ShoriKbnCollection

    ''' <summary>
    ''' 処理年度更新選択顧問先の処理区分一覧情報を取得または設定します。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Category("Jalnorex"), _
    System.ComponentModel.Description("処理年度更新選択顧問先の処理区分一覧情報を取得または設定します。")> _
    Public Property TransferKomonsakiShoriKbnList() As ShoriKbnCollection
        Get
            ' The list starts as Nothing, and this class never creates a ShoriKbnCollection
            ' itself, so readers must handle Nothing.
            Return m_TransferKomonsakiShoriKbnList
        End Get
        Set(ByVal value As ShoriKbnCollection)
            m_TransferKomonsakiShoriKbnList = value
        End Set
    End Property

    ''' <summary>
    ''' 処理年度テーブルデータセット
    ''' </summary>
    ''' <remarks>押下時にDataTableがまとまってセットされる</remarks>
    Private m_TransferSettingDataSet As DataSet
    Public Property TransferSettingDataSet() As DataSet
        Get
            Return Me.m_TransferSettingDataSet
        End Get
        Set(ByVal Value As DataSet)
            Me.m_TransferSettingDataSet = Value
        End Set
    End Property

End Class
