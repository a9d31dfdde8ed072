' Exposes client-selection reads as thin calls into the data access layer. TantoList, NendoList,
' KomonsakiList and GetKomonsakiPermission each pass the user context to a new KomonsakiSelectDac
' and return its result unchanged. KomonsakiDitail asserts a code and passes only that code.
' HasAllKomonsakiPermission asks the framework's UserInfoDac whether the signed-in user holds
' every client permission. No method keeps state between calls.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' IXVORIO KomonsakiSelectBusinessLogic
''' 所轄担当者名顧問先を取得して、所轄担当者情報.・顧問先情報の一覧を返す
''' </summary>
''' <remarks>
''' 作成情報 1.2.2.10.1.0 顧問先選択
''' </remarks>
Public Class CmmKomonsakiSelectBusinessLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' IXVORIO KomonsakiSelectBusinessLogic
    ''' 所轄担当者名顧問先を取得して、所轄担当者情報.・顧問先情報の一覧を返す
    ''' </summary>
    ''' <remarks>自分（ログイン者の）の所轄担当者名顧問先情報を返す</remarks>
    Public Function TantoList(ByVal user As Framework.Data.UserContextData) As KomonsakiSelectResultData

        ' The instance created here is replaced by the DAC's result; the same holds in NendoList,
        ' KomonsakiList and KomonsakiDitail.
        Dim info As New KomonsakiSelectResultData
        Dim kss As New KomonsakiSelectDac

        info = kss.GetTantoList(user)

        Return info

    End Function

    ''' <summary>
    ''' IXVORIO KomonsakiSelectBusinessLogic
    ''' 所轄担当者名顧問先を取得して、所轄担当者情報.・顧問先情報の一覧を返す
    ''' </summary>
    ''' <remarks>年度の一覧を返す</remarks>
    Public Function NendoList(ByVal user As Framework.Data.UserContextData) As KomonsakiSelectResultData

        Dim info As New KomonsakiSelectResultData
        Dim kss As New KomonsakiSelectDac

        info = kss.GetNendoList(user)

        Return info

    End Function

    ''' <summary>
    ''' IXVORIO KomonsakiSelectBusinessLogic
    ''' 所轄担当者名顧問先を取得して、所轄担当者情報.・顧問先情報の一覧を返す
    ''' </summary>
    ''' <remarks>全ての顧問先の一覧を返す</remarks>
    Public Function KomonsakiList(ByVal user As Framework.Data.UserContextData) As KomonsakiSelectResultData

        Dim info As New KomonsakiSelectResultData
        Dim kss As New KomonsakiSelectDac

        info = kss.GetKomonsakiList(user)

        Return info

    End Function

    ''' <summary>
    ''' IXVORIO KomonsakiSelectBusinessLogic
    ''' 所轄担当者名顧問先を取得して、所轄担当者情報.・顧問先情報の一覧を返す
    ''' </summary>
    ''' <remarks>指定された顧問先の情報を返す</remarks>
    Public Function KomonsakiDitail(ByVal user As Framework.Data.UserContextData, ByVal NCode As String) As KomonsakiSelectResultData

        Dim info As New KomonsakiSelectResultData
        Dim kss As New KomonsakiSelectDac
        ' A null NCode fails the assertion before the DAC is called. The user context is not
        ' forwarded, so the lookup depends on NCode alone.
        Assert(Not NCode Is Nothing, "NCode は必須です。")
        info = kss.GetKomonsakiDetailList(NCode)

        Return info

    End Function

    ''' <summary>
    ''' 指定されたユーザーが顧問先の全権限を持っているかどうか問い合わせる
    ''' </summary>
    ''' <param name="userContext">ユーザー情報</param>
    ''' <returns>全権限を持っているなら true, さもなくば false</returns>
    ''' <remarks>Anybody can call this method.</remarks>
    Public Function HasAllKomonsakiPermission(ByVal userContext As UserContextData) As Boolean
        Dim dac As New Framework.DataAccess.UserInfoDac

        ' The office ID and user ID come from the context; the remaining arguments are Nothing,
        ' Nothing and 0.
        Return dac.HasAllKomonsakiPermission(
            userContext.JimushoID,
            userContext.User.UserID,
            Nothing,
            Nothing,
            0)
    End Function


    ''' <summary>
    ''' KomonsakiSelectBusinessLogic.GetKomonsakiPermission
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' Anybody can call this method.
    ''' </remarks>
    Public Function GetKomonsakiPermission(ByVal userContext As UserContextData) As System.Data.DataSet

        Dim dsYosanListResultData As DataSet = Nothing
        Dim Dac As New KomonsakiSelectDac

        ' The whole user context is passed, so the DAC decides which office and user the
        ' permissions are read for.
        dsYosanListResultData = Dac.GetKomonsakiPermission(userContext)

        Return dsYosanListResultData

    End Function

End Class
