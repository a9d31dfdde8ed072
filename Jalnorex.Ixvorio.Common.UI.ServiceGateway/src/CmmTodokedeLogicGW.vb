Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data

'----------------------------------------------------------------------------------
' PG IDE で実装したメソッドを自動的に生成
' ただし、実装したメソッドは PG IDE にて削除されないかぎり残り続きます）
Public Class CmmTodokedeLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>
  ''' None of the three Get...CategoryInfo calls passes any argument besides the user context.
  ''' </summary>
  Public Function GetTodokedeMajorCategoryInfo(ByVal UserContext As UserContextData) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeMajorCategoryInfo")
  End Function

  Public Function GetTodokedeMiddleCategoryInfo(ByVal UserContext As UserContextData) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeMiddleCategoryInfo")
  End Function

  Public Function GetTodokedeMinorCategoryInfo(ByVal UserContext As UserContextData) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeMinorCategoryInfo")
  End Function

  ''' <summary>
  ''' The three integer category codes and the form ID are sent by position. Swapping two Integer
  ''' parameters would still compile but would put the values in the wrong slots.
  ''' </summary>
  Public Function GetTodokedeFormInfo(ByVal UserContext As UserContextData, ByVal Category1 As Integer, ByVal Category2 As Integer, ByVal Category3 As Integer, ByVal TodokedeFormID As String) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeFormInfo", Category1, Category2, Category3, TodokedeFormID)
  End Function

  Public Function GetTodokedeFormData(ByVal UserContext As UserContextData, ByVal TodokedeFormID As String) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeFormData", TodokedeFormID)
  End Function

  ''' <summary>
  ''' The odd spelling is kept exactly in both the method and the operation literal.
  ''' </summary>
  Public Function GetSerchFormInfo(ByVal UserContext As UserContextData, ByVal SerchName As String) As DataSet
    Return Me.Invoke(UserContext, "GetSerchFormInfo", SerchName)
  End Function

  ''' <summary>
  ''' Sends the same three category codes as GetTodokedeFormInfo, but without a form ID.
  ''' </summary>
  Public Function GetTodokedeCategoryInfo(ByVal UserContext As UserContextData, ByVal Category1 As Integer, ByVal Category2 As Integer, ByVal Category3 As Integer) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeCategoryInfo", Category1, Category2, Category3)
  End Function

  Public Function GetTodokedeTagInfo(ByVal UserContext As UserContextData, ByVal TodokedeFormID As String) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeTagInfo", TodokedeFormID)
  End Function

  ''' <summary>
  ''' SetTodokedeTagInfo and AddTodokedeTagInfo send the same seven-value list and differ only in
  ''' the operation name. The Integer ePAPFieldAttribute sits between string values, so the order
  ''' has to match on the receiving side.
  ''' </summary>
  Public Sub SetTodokedeTagInfo(ByVal UserContext As UserContextData, ByVal TodokedeFormID As String, ByVal TodokedeFormTagName As String, ByVal ePAPMasterName As String, ByVal ePAPFieldName As String, ByVal ePAPFieldAttribute As Integer, ByVal ePAPFieldAttribute2 As String, ByVal TodokedeFormTagAddInfo As String)
    Me.Invoke(UserContext, "SetTodokedeTagInfo", TodokedeFormID, TodokedeFormTagName, ePAPMasterName, ePAPFieldName, ePAPFieldAttribute, ePAPFieldAttribute2, TodokedeFormTagAddInfo)
  End Sub

  Public Sub AddTodokedeTagInfo(ByVal UserContext As UserContextData, ByVal TodokedeFormID As String, ByVal TodokedeFormTagName As String, ByVal ePAPMasterName As String, ByVal ePAPFieldName As String, ByVal ePAPFieldAttribute As Integer, ByVal ePAPFieldAttribute2 As String, ByVal TodokedeFormTagAddInfo As String)
    Me.Invoke(UserContext, "AddTodokedeTagInfo", TodokedeFormID, TodokedeFormTagName, ePAPMasterName, ePAPFieldName, ePAPFieldAttribute, ePAPFieldAttribute2, TodokedeFormTagAddInfo)
  End Sub

  ''' <summary>
  ''' Deletion passes only the form ID and the tag name, not the other tag fields.
  ''' </summary>
  Public Sub DelTodokedeTagInfo(ByVal UserContext As UserContextData, ByVal TodokedeFormID As String, ByVal TodokedeFormTagName As String)
    Me.Invoke(UserContext, "DelTodokedeTagInfo", TodokedeFormID, TodokedeFormTagName)
  End Sub

  ''' <summary>
  ''' The string KomonsakiID is sent before the Integer NaibuID.
  ''' </summary>
  Public Function GetTodokedeKomonsakiInfo(ByVal UserContext As UserContextData, ByVal KomonsakiID As String, ByVal NaibuID As Integer) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeKomonsakiInfo", KomonsakiID, NaibuID)
  End Function

  Public Function GetTodokedeOfficeInfo(ByVal UserContext As UserContextData, ByVal JimushoID As String) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeOfficeInfo", JimushoID)
  End Function

  ''' <summary>
  ''' The whole DataSet goes as one argument, and the Sub gives no result back to the caller.
  ''' </summary>
  Public Sub CategoryUpdate(ByVal UserContext As UserContextData, ByVal ds As DataSet)
    Me.Invoke(UserContext, "CategoryUpdate", ds)
  End Sub

  Public Sub FormInfoUpdate(ByVal UserContext As UserContextData, ByVal ds As DataSet)
    Me.Invoke(UserContext, "FormInfoUpdate", ds)
  End Sub

  ''' <summary>
  ''' Unlike CategoryUpdate and FormInfoUpdate, this call sends no data beyond the user context.
  ''' </summary>
  Public Sub TagInfoUpdate(ByVal UserContext As UserContextData)
    Me.Invoke(UserContext, "TagInfoUpdate")
  End Sub

  Public Function GetTodokedeFormUpdateInfo(ByVal UserContext As UserContextData) As DataSet
    Return Me.Invoke(UserContext, "GetTodokedeFormUpdateInfo")
  End Function

  Public Sub SetTodokedeFormUpdateInfo(ByVal UserContext As UserContextData, ByVal TodokedeFormUpdate As String)
    Me.Invoke(UserContext, "SetTodokedeFormUpdateInfo", TodokedeFormUpdate)
  End Sub

  ''' <summary>
  ''' Takes the same single string as SetTodokedeFormUpdateInfo and differs only in the operation
  ''' name.
  ''' </summary>
  Public Sub AddTodokedeFormUpdateInfo(ByVal UserContext As UserContextData, ByVal TodokedeFormUpdate As String)
    Me.Invoke(UserContext, "AddTodokedeFormUpdateInfo", TodokedeFormUpdate)
  End Sub

  ''' <summary>
  ''' ZeirishiName is the only argument passed.
  ''' </summary>
  Public Function GetZeirishiInfo(ByVal UserContext As UserContextData, ByVal ZeirishiName As String) As DataSet
    Return Me.Invoke(UserContext, "GetZeirishiInfo", ZeirishiName)
  End Function

End Class
