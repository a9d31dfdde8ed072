Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' コンバート制御サービス
''' (calls CmmConvertControlLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmConvertControlLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>コンバート中フラグを立てる (True: 既に他でコンバート中)</summary>
  Public Function ChangeConvertFlg(ByVal userContext As UserContextData) As Boolean
    ' The summary says True means a conversion is already running elsewhere; the Boolean comes
    ' from a run-time conversion of Invoke's untyped result.
    Return Me.Invoke(userContext, "ChangeConvertFlg")
  End Function

  ''' <summary>コンバートを1件実行する</summary>
  Public Function SetConvertControl(ByVal userContext As UserContextData, ByVal convertID As Integer, ByVal convertDllName As String, ByVal convertLogicClassName As String, ByVal convertMethodName As String, ByVal subSystemID As String, ByVal subSystemVersion As Integer) As Integer
    ' The six values follow the operation name in parameter order, and the DLL, class and method
    ' names are sent as plain strings.
    Return Me.Invoke(userContext, "SetConvertControl", convertID, convertDllName, convertLogicClassName, convertMethodName, subSystemID, subSystemVersion)
  End Function

  ''' <summary>コンバート中フラグを戻す</summary>
  Public Sub SetConvertFlg(ByVal userContext As UserContextData)
    ' Resets the flag set through ChangeConvertFlg, and any value Invoke returns is discarded.
    Me.Invoke(userContext, "SetConvertFlg")
  End Sub

  ''' <summary>コンバート中フラグ</summary>
  Public Function GetConvertFlg(ByVal userContext As UserContextData) As Boolean
    Return Me.Invoke(userContext, "GetConvertFlg")
  End Function

End Class
