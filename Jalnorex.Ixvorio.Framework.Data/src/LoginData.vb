Namespace Data

    ''' <summary>The office's online-service (Dorvera) sign-in and client link setting.</summary>
    <Serializable()>
    Public Class DorveraLoginData
        Public Property DorveraMemberSetting As FwkConst.DorveraMember
        Public Property DorveraUserID As String
        Public Property DorveraPassword As String
        ''' <summary>FwkConst.JimushoRenkeiKbn as stored.</summary>
        Public Property KomonsakiRenkeiKbn As Integer
        Public Property KomonsakiRenkeiID As String
        Public Property KomonsakiRenkeiPassword As String
    End Class

    ''' <summary>A client's update sent to the online service ("U" overwrite, "A" add ...).</summary>
    <Serializable()>
    Public Class DorveraUpdateData
        Public Property KomonsakiID As String
        Public Property UpdateKbn As String
    End Class

    ''' <summary>Link state of one client with the online service.</summary>
    <Serializable()>
    Public Class KomonsakiRenkeiData
        Public Property KomonsakiID As String
        Public Property DorveraClientNo As String
        Public Property IsUpdateTime As Boolean
        Public Property KomonsakiRenkeiStatus As FwkConst.KomonsakiRenkeiStatus
        Public Property UpdateKbn As FwkConst.KomonsakiRenkeiUpdateKbn
    End Class

    ''' <summary>The user's portal (Hiroba) sign-in setting.</summary>
    <Serializable()>
    Public Class HirobaLoginData
        Public Property HirobaMemberSetting As FwkConst.HirobaMember
        Public Property HirobaUserID As String
        Public Property HirobaPassword As String
    End Class

    ''' <summary>The user's sign-in to the accounting web service (freee API).</summary>
    <Serializable()>
    Public Class FreeeLoginData
        Public Property FreeeMailAddress As String
        Public Property FreeePassword As String
        Public Property FreeeAppID As String
        Public Property FreeeSecret As String
        Public Property FreeeRefreshToken As String
    End Class

    ''' <summary>How a web menu page is opened: its URLs and sign-in.</summary>
    <Serializable()>
    Public Class WebMenuContextData
        Public Property AutoLoginUrl As String
        Public Property NonAutoLoginUrl As String
        Public Property IsAutoLogin As Boolean
        Public Property IsBrowserView As Boolean
        Public Property IsInternetConnect As Boolean
        Public Property UserID As String
        Public Property Password As String

        Public Function Clone() As WebMenuContextData
            Return DirectCast(MemberwiseClone(), WebMenuContextData)
        End Function
    End Class

    ''' <summary>One finger-vein template.</summary>
    <Serializable()>
    Public Class FingerveinsData
        Public Property Informationfingerveins As String
    End Class

    ''' <summary>
    ''' Parameters and answer of the finger-vein tool, exchanged as an XML file
    ''' (XmlSerializer): Mode, the templates and settings in; ReturnCD ("00" = success),
    ''' ReturnMsg and the captured template out.
    ''' </summary>
    <Serializable()>
    Public Class JohmonParams
        Public Property Mode As String
        Public Property FingerveinsData As FingerveinsData()
        Public Property SilentBeep As Boolean
        Public Property CaptureTimeout As Integer
        Public Property SecurityLevel As Integer
        Public Property ReturnCD As String
        Public Property ReturnMsg As String
        Public Property ReturnFingerveins As String
    End Class

    ''' <summary>
    ''' The search site of the lounge page, read with XmlSerializer from the file the setting
    ''' LoungeSearchUrl names: the search URL, the blog kinds and the categories.
    ''' </summary>
    <Serializable()>
    Public Class CmmLoungeSearchModel
        Public Property SearchUrl As String
        Public Property BlogID As String
        Public Property IncludeBlogs As List(Of BlogModel) = New List(Of BlogModel)
        Public Property Categories As List(Of CategoryModel) = New List(Of CategoryModel)

        <Serializable()>
        Public Class BlogModel
            Public Property BlogID As String
            Public Property BlogShurui As String
        End Class

        <Serializable()>
        Public Class CategoryModel
            Public Property ID As Integer
            Public Property Name As String
            Public Property Value As String
            Public Property ViewKigyoUser As Boolean
            Public Property SubSystemIDs As List(Of String) = New List(Of String)
        End Class
    End Class

End Namespace
