Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' 届出情報マスタの取得、設定を行うクラス
''' </summary>
''' <remarks></remarks>
Public Class CmmTodokedeLogic

    Inherits BusinessLogicBase

    ''' <summary>
    ''' 届出大分類情報の取得を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTodokedeMajorCategoryInfo(ByVal UserContext As UserContextData) As DataSet

        Dim dac As New TodokedeInfoDac

        Return dac.GetTodokedeMajorCategoryInfo(Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出中分類情報の取得を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTodokedeMiddleCategoryInfo(ByVal UserContext As UserContextData) As DataSet

        Dim dac As New TodokedeInfoDac

        Return dac.GetTodokedeMidlleCategoryInfo(Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出小分類情報の取得を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTodokedeMinorCategoryInfo(ByVal UserContext As UserContextData) As DataSet

        Dim dac As New TodokedeInfoDac

        Return dac.GetTodokedeMinorCategoryInfo(Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出書式情報の取得を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="Category1"></param>
    ''' <param name="Category2"></param>
    ''' <param name="Category3"></param>
    ''' <param name="TodokedeFormID"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTodokedeFormInfo(ByVal UserContext As UserContextData, ByVal Category1 As Integer, ByVal Category2 As Integer, ByVal Category3 As Integer, ByVal TodokedeFormID As String) As DataSet

        Dim dac As New TodokedeInfoDac

        Return dac.GetTodokedeFormInfo(Category1, Category2, Category3, TodokedeFormID, Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出書式情報の取得を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="TodokedeFormID"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTodokedeFormData(ByVal UserContext As UserContextData, ByVal TodokedeFormID As String) As DataSet

        Dim dac As New TodokedeInfoDac

        Return dac.GetTodokedeFormData(TodokedeFormID, Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出書式情報の検索を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="SerchName"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSerchFormInfo(ByVal UserContext As UserContextData, ByVal SerchName As String) As DataSet

        Dim dac As New TodokedeInfoDac

        ' SerchName is forwarded as is, with no trimming or empty check here.
        Return dac.GetSerchFormInfo(SerchName, Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出カテゴリ情報の取得を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="Category1"></param>
    ''' <param name="Category2"></param>
    ''' <param name="Category3"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTodokedeCategoryInfo(ByVal UserContext As UserContextData, ByVal Category1 As Integer, ByVal Category2 As Integer, ByVal Category3 As Integer) As DataSet

        Dim dac As New TodokedeInfoDac

        Return dac.GetTodokedeCategoryInfo(Category1, Category2, Category3, Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出タグ情報の取得を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="TodokedeFormID"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTodokedeTagInfo(ByVal UserContext As UserContextData, ByVal TodokedeFormID As String) As DataSet

        Dim dac As New TodokedeInfoDac

        Return dac.GetTodokedeTagInfo(TodokedeFormID, Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出タグ情報の設定を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="TodokedeFormID"></param>
    ''' <param name="TodokedeFormTagName"></param>
    ''' <param name="ePAPMasterName"></param>
    ''' <param name="ePAPFieldName"></param>
    ''' <param name="ePAPFieldAttribute"></param>
    ''' <param name="ePAPFieldAttribute2"></param>
    ''' <param name="TodokedeFormTagAddInfo"></param>
    ''' <remarks></remarks>
    Public Sub SetTodokedeTagInfo(ByVal UserContext As UserContextData, _
                                 ByVal TodokedeFormID As String, _
                                 ByVal TodokedeFormTagName As String, _
                                 ByVal ePAPMasterName As String, _
                                 ByVal ePAPFieldName As String, _
                                 ByVal ePAPFieldAttribute As Integer, _
                                 ByVal ePAPFieldAttribute2 As String, _
                                 ByVal TodokedeFormTagAddInfo As String)

        Dim dac As New TodokedeInfoDac

        ' Several adjacent arguments are Strings, so a swapped order would still compile. Keep
        ' the order matched to the DAC signature. Unlike AddTodokedeTagInfo, this call also
        ' passes the trailing Nothing, Nothing, 0.
        dac.SetTodokedeTagInfo(TodokedeFormID, TodokedeFormTagName, ePAPMasterName, ePAPFieldName, ePAPFieldAttribute, ePAPFieldAttribute2, TodokedeFormTagAddInfo, Nothing, Nothing, 0)

    End Sub

    ''' <summary>
    ''' 届出タグ情報の追加を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="TodokedeFormID"></param>
    ''' <param name="TodokedeFormTagName"></param>
    ''' <param name="ePAPMasterName"></param>
    ''' <param name="ePAPFieldName"></param>
    ''' <param name="ePAPFieldAttribute"></param>
    ''' <param name="ePAPFieldAttribute2"></param>
    ''' <param name="TodokedeFormTagAddInfo"></param>
    ''' <remarks></remarks>
    Public Sub AddTodokedeTagInfo(ByVal UserContext As UserContextData, _
                                ByVal TodokedeFormID As String, _
                                ByVal TodokedeFormTagName As String, _
                                ByVal ePAPMasterName As String, _
                                ByVal ePAPFieldName As String, _
                                ByVal ePAPFieldAttribute As Integer, _
                                ByVal ePAPFieldAttribute2 As String, _
                                ByVal TodokedeFormTagAddInfo As String)


        Dim dac As New TodokedeInfoDac

        ' These are the same seven values in the same order as SetTodokedeTagInfo, but without
        ' the trailing three arguments.
        dac.AddTodokedeTagInfo(TodokedeFormID, TodokedeFormTagName, ePAPMasterName, ePAPFieldName, ePAPFieldAttribute, ePAPFieldAttribute2, TodokedeFormTagAddInfo)

    End Sub

    ''' <summary>
    ''' 届出タグ情報の削除を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="TodokedeFormID"></param>
    ''' <param name="TodokedeFormTagName"></param>
    ''' <remarks></remarks>
    Public Sub DelTodokedeTagInfo(ByVal UserContext As UserContextData, _
                                 ByVal TodokedeFormID As String, _
                                 ByVal TodokedeFormTagName As String)

        Dim dac As New TodokedeInfoDac

        ' The tag to remove is identified by form ID plus tag name. Neither value is checked
        ' for Nothing here.
        dac.DelTodokedeTagInfo(TodokedeFormID, TodokedeFormTagName)

    End Sub

    ''' <summary>
    ''' 届出顧問先情報の取得を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="KomonsakiID"></param>
    ''' <param name="NaibuID"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTodokedeKomonsakiInfo(ByVal UserContext As UserContextData, ByVal KomonsakiID As String, ByVal NaibuID As Integer) As DataSet

        Dim dac As New TodokedeInfoDac

        ' Both KomonsakiID and NaibuID are forwarded. Which of them the lookup keys on is
        ' decided by the DAC.
        Return dac.GetTodokedeKomonsakiInfo(KomonsakiID, NaibuID, Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出機関を取得する
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="JimushoID"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTodokedeOfficeInfo(ByVal UserContext As UserContextData, ByVal JimushoID As String) As DataSet

        Dim dac As New TodokedeInfoDac

        ' The office comes from the JimushoID argument, not from UserContext, so the caller
        ' chooses which office is read.
        Return dac.GetTodokedeOfficeInfo(JimushoID, Nothing, Nothing, 0)

    End Function


    ''' <summary>
    ''' 届出情報マスタ（カテゴリ）の追加・更新を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="ds"></param>
    ''' <remarks></remarks>
    Public Sub CategoryUpdate(ByVal UserContext As UserContextData, ByVal ds As DataSet)

        Dim dac As New TodokedeInfoDac

        ' The DataSet is handed over whole, and a Nothing ds is not caught here.
        dac.CategoryUpdate(ds)

    End Sub

    ''' <summary>
    ''' 届出情報マスタ（書式情報）の追加・更新を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="ds"></param>
    ''' <remarks></remarks>
    Public Sub FormInfoUpdate(ByVal UserContext As UserContextData, ByVal ds As DataSet)

        Dim dac As New TodokedeInfoDac

        dac.FormInfoUpdate(ds)

    End Sub

    ''' <summary>
    ''' 届出情報マスタ（タグ）の追加・更新を行う
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <remarks></remarks>
    Public Sub TagInfoUpdate(ByVal UserContext As UserContextData)

        Dim dac As New TodokedeInfoDac

        ' No data is passed in, so what gets written depends on the DAC alone.
        dac.TagInfoUpdate()

    End Sub

    ''' <summary>
    ''' 届出書類マスタ・タグ情報の更新情報を取得する
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <remarks></remarks>
    Public Function GetTodokedeFormUpdateInfo(ByVal UserContext As UserContextData) As DataSet

        Dim dac As New TodokedeInfoDac

        Return dac.GetTodokedeFormUpdateInfo(Nothing, Nothing, 0)

    End Function

    ''' <summary>
    ''' 届出書類マスタ・タグ情報の更新情報を設定する
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <remarks></remarks>
    Public Sub SetTodokedeFormUpdateInfo(ByVal UserContext As UserContextData, ByVal TodokedeFormUpdate As String)

        Dim dac As New TodokedeInfoDac

        dac.SetTodokedeFormUpdateInfo(TodokedeFormUpdate, Nothing, Nothing, 0)

    End Sub

    ''' <summary>
    ''' 届出書類マスタ・タグ情報の更新情報を追加する
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <remarks></remarks>
    Public Sub AddTodokedeFormUpdateInfo(ByVal UserContext As UserContextData, ByVal TodokedeFormUpdate As String)

        Dim dac As New TodokedeInfoDac

        ' Add takes the same single string as Set, but without the trailing Nothing, Nothing,
        ' 0.
        dac.AddTodokedeFormUpdateInfo(TodokedeFormUpdate)

    End Sub

    ''' <summary>
    ''' 税理士情報を取得する
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <remarks></remarks>
    Public Function GetZeirishiInfo(ByVal UserContext As UserContextData, ByVal ZeirishiName As String) As DataSet

        Dim dac As New TodokedeInfoDac

        ' This is the only method in the class that reads UserContext, and it limits the
        ' lookup to the caller's office. A Nothing UserContext therefore raises
        ' NullReferenceException here, while the other methods accept it.
        Return dac.GetZeirishiInfo(UserContext.JimushoID, ZeirishiName, Nothing, Nothing, 0)

    End Function

End Class
